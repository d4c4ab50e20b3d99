// Stands in for Microsoft ActiveX Data Objects (ADODB): the Connection and Command the program
// opens on its database, here a SQLite file reached through Mono.Data.Sqlite. A Jet connection
// string (Provider=Microsoft.Jet.OLEDB.4.0;Data Source=F) opens F; an ODBC DSN opens the file its
// odbc.ini entry names under Database. This machine's SQL Server (SQLOLEDB with a Data Source of
// its name, (local), . or localhost) keeps each database as a SQLite file in sqlserver/ beside the
// programs: Initial Catalog opens one, CREATE DATABASE and DROP DATABASE make and remove one, and
// no catalogue (or master) serves those two alone. Any other server fails as one out of reach.
// The Access and SQL Server forms the program's SQL holds (TOP n, Now(), GetDate(), DATEDIFF,
// Year/Month/Day, & joining text, SELECT * INTO, VARCHAR(MAX)) are turned into SQLite's own.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace ADODB
{
    public enum CursorTypeEnum { adOpenUnspecified = -1, adOpenForwardOnly = 0, adOpenStatic = 3 }
    public enum LockTypeEnum { adLockUnspecified = -1, adLockReadOnly = 1, adLockOptimistic = 3 }
    public enum CursorLocationEnum { adUseServer = 2, adUseClient = 3 }
    public enum ConnectModeEnum { adModeUnknown = 0, adModeReadWrite = 3, adModeShareDenyNone = 16 }
    public enum ConnectOptionEnum { adConnectUnspecified = -1 }
    public enum ExecuteOptionEnum { adOptionUnspecified = -1, adAsyncFetchNonBlocking = 64 }
    public enum ParameterDirectionEnum { adParamInput = 1 }
    public enum PersistFormatEnum { adPersistADTG = 0, adPersistXML = 1 }
    public enum SchemaEnum { adSchemaTables = 20 }
    public enum ObjectStateEnum { adStateClosed = 0, adStateOpen = 1 }
    public enum DataTypeEnum
    {
        adEmpty = 0, adSmallInt = 2, adInteger = 3, adSingle = 4, adDouble = 5, adDate = 7, adTinyInt = 16,
        adBigInt = 20, adVarChar = 200, adVarWChar = 202, adLongVarWChar = 203, adLongVarBinary = 205
    }

    public class Connection
    {
        internal SqliteConnection Db;
        bool server;

        static Connection()
        {
            SqliteFunction.RegisterFunction(typeof(DateDiffFunction));
            SqliteFunction.RegisterFunction(typeof(NowFunction));
            SqliteFunction.RegisterFunction(typeof(GetDateFunction));
            SqliteFunction.RegisterFunction(typeof(YearFunction));
            SqliteFunction.RegisterFunction(typeof(MonthFunction));
            SqliteFunction.RegisterFunction(typeof(DayFunction));
        }

        public string ConnectionString { get; set; } = "";
        /// <summary>
        /// Mode is stored but never read, so it has no effect here, unlike ADO, where it sets the
        /// permissions the connection opens with.
        /// </summary>
        public ConnectModeEnum Mode { get; set; }
        // A database file has no catalogues to choose from.
        public string DefaultDatabase => "";
        public ObjectStateEnum State => Db == null ? ObjectStateEnum.adStateClosed : ObjectStateEnum.adStateOpen;

        /// <summary>
        /// UserID, Password and Options are ignored in this stub; in ADO the user name and password
        /// go to the provider for the login, and Options can make the open asynchronous.
        /// </summary>
        public void Open(string ConnectionString = "", string UserID = "", string Password = "", ConnectOptionEnum Options = ConnectOptionEnum.adConnectUnspecified)
        {
            if (Db != null) throw new InvalidOperationException("Operation is not allowed when the object is open.");
            if (!string.IsNullOrEmpty(ConnectionString)) this.ConnectionString = ConnectionString;
            var keys = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (var part in this.ConnectionString.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq > 0) keys[part.Substring(0, eq).Trim()] = part.Substring(eq + 1).Trim().Trim('\'', '"');
            }
            keys.TryGetValue("Provider", out var provider);
            keys.TryGetValue("Data Source", out var file);
            server = provider != null && provider.StartsWith("SQLOLEDB", StringComparison.OrdinalIgnoreCase);
            if (provider == null || provider.StartsWith("MSDASQL", StringComparison.OrdinalIgnoreCase))
                file = DsnFile(keys.TryGetValue("DSN", out var dsn) ? dsn : keys.Count == 0 ? this.ConnectionString.Trim() : file);
            else if (server && new[] { Environment.MachineName, "(local)", ".", "localhost" }.Contains(file ?? "", StringComparer.OrdinalIgnoreCase))
            {
                keys.TryGetValue("Initial Catalog", out var catalog);
                file = string.IsNullOrEmpty(catalog) || catalog.Equals("master", StringComparison.OrdinalIgnoreCase) ? ":memory:" : ServerFile(catalog);
                if (file != ":memory:" && !File.Exists(file))
                    throw new InvalidOperationException("Cannot open database \"" + catalog + "\" requested by the login. The login failed.");
            }
            else if (provider.IndexOf("Jet.OLEDB", StringComparison.OrdinalIgnoreCase) < 0)
                throw new InvalidOperationException("[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied.");
            file = Native(file ?? "");
            if (file != ":memory:" && !File.Exists(file)) throw new FileNotFoundException("Could not find file '" + file + "'.", file);
            Db = new SqliteConnection("Data Source=" + file + ";Version=3");
            Db.Open();
        }

        /// <summary>
        /// This stub takes no RecordsAffected or Options argument, unlike ADO's Execute, so the
        /// count of rows a statement changed is never reported.
        /// </summary>
        public Recordset Execute(string CommandText)
        {
            var database = Regex.Match(CommandText, @"^\s*(CREATE|DROP)\s+DATABASE\s+\[?(\w+)", RegexOptions.IgnoreCase);
            if (server && database.Success)
            {
                var file = ServerFile(database.Groups[2].Value);
                bool create = database.Groups[1].Value.Equals("CREATE", StringComparison.OrdinalIgnoreCase);
                if (create && File.Exists(file))
                    throw new InvalidOperationException("Database '" + database.Groups[2].Value + "' already exists. Choose a different database name.");
                if (!create && !File.Exists(file))
                    throw new InvalidOperationException("Cannot drop the database '" + database.Groups[2].Value + "', because it does not exist or you do not have permission.");
                Directory.CreateDirectory(Path.GetDirectoryName(file));
                if (create) File.WriteAllBytes(file, new byte[0]); else File.Delete(file);
                return new Recordset();
            }
            var rs = new Recordset();
            rs.Load(this, CommandText, null);
            return rs;
        }

        public void Close()
        {
            if (Db == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
            Db.Dispose();
            Db = null;
        }

        /// <summary>
        /// The Schema argument is ignored and every call lists tables and views. Of Restrictions
        /// only the third item, the table name, is used, whereas ADO's adSchemaTables also filters
        /// on catalog, schema and table type.
        /// </summary>
        public Recordset OpenSchema(SchemaEnum Schema, object Restrictions = null)
        {
            var r = Restrictions as object[];
            var name = r != null && r.Length > 2 ? r[2] as string : null;
            var rs = new Recordset();
            rs.Load(this, "SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA, name AS TABLE_NAME, " +
                "CASE WHEN name LIKE 'sqlite%' THEN 'SYSTEM TABLE' WHEN type = 'view' THEN 'VIEW' ELSE 'TABLE' END AS TABLE_TYPE " +
                "FROM sqlite_master WHERE type IN ('table', 'view')" + (name == null ? "" : " AND name = ? COLLATE NOCASE") + " ORDER BY name",
                name == null ? null : new object[] { name });
            return rs;
        }

        // Paths written the Windows way are read here with '/'.
        internal static string Native(string path) =>
            Path.DirectorySeparatorChar == '/' ? path.Trim().Replace('\\', '/') : path.Trim();

        // The file of one of this machine's SQL Server databases, whose names ignore case.
        static string ServerFile(string name) =>
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sqlserver", name.ToLowerInvariant() + ".db");

        // An ODBC data source name is looked up in odbc.ini, as the driver manager does.
        static string DsnFile(string dsn)
        {
            var home = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            foreach (var ini in new[] { Environment.GetEnvironmentVariable("ODBCINI"), Path.Combine(home, ".odbc.ini"), "/etc/odbc.ini" })
            {
                if (string.IsNullOrEmpty(ini) || !File.Exists(ini)) continue;
                bool inSection = false;
                foreach (var line in File.ReadAllLines(ini).Select(l => l.Trim()))
                {
                    if (line.StartsWith("[")) inSection = string.Equals(line.Trim('[', ']'), dsn, StringComparison.OrdinalIgnoreCase);
                    else if (inSection && line.StartsWith("Database", StringComparison.OrdinalIgnoreCase) && line.Contains("="))
                        return line.Substring(line.IndexOf('=') + 1).Trim();
                }
            }
            throw new InvalidOperationException("[Microsoft][ODBC Driver Manager] Data source name not found and no default driver specified");
        }

        internal static string Translate(string sql)
        {
            var into = Regex.Match(sql, @"^\s*SELECT\s+(.+?)\s+INTO\s+(\S+)\s+FROM\s", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (into.Success)
                sql = "CREATE TABLE " + into.Groups[2].Value + " AS SELECT " + into.Groups[1].Value + " FROM " + sql.Substring(into.Length);
            var top = Regex.Match(sql, @"\bSELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s+", RegexOptions.IgnoreCase);
            if (top.Success)
                sql = sql.Substring(0, top.Index) + "SELECT " + top.Groups[1].Value + sql.Substring(top.Index + top.Length).TrimEnd().TrimEnd(';') +
                    " LIMIT " + top.Groups[2].Value;
            sql = Regex.Replace(sql, @"'(?:[^']|'')*'|&", m => m.Value == "&" ? "||" : m.Value);
            sql = Regex.Replace(sql, @"\bVARCHAR\s*\(\s*MAX\s*\)", "TEXT", RegexOptions.IgnoreCase);
            return Regex.Replace(sql, @"\bDATEDIFF\s*\(\s*([A-Za-z]+)\s*,", "DATEDIFF('$1',", RegexOptions.IgnoreCase);
        }
    }

    public class Command
    {
        public Connection ActiveConnection { get; set; }
        public string CommandText { get; set; } = "";
        public Parameters Parameters { get; } = new Parameters();

        public Parameter CreateParameter(string Name = "", DataTypeEnum Type = DataTypeEnum.adEmpty,
            ParameterDirectionEnum Direction = ParameterDirectionEnum.adParamInput, int Size = 0, object Value = null) =>
            new Parameter { Name = Name, Type = Type, Direction = Direction, Size = Size, Value = Value };

        // The ? placeholders of CommandText take the appended parameters in order.
        public Recordset Execute()
        {
            var rs = new Recordset();
            // Only each parameter's Value is bound; Name, Type, Size and Direction are not used
            // here, whereas ADO binds the value with the parameter's Type.
            rs.Load(ActiveConnection, CommandText, Parameters.Cast<Parameter>().Select(p => p.Value).ToArray());
            return rs;
        }
    }

    public class Parameter
    {
        public string Name { get; set; }
        public DataTypeEnum Type { get; set; }
        public ParameterDirectionEnum Direction { get; set; }
        public int Size { get; set; }
        public object Value { get; set; }
    }

    /// <summary>
    /// Only Append and enumeration are given, unlike ADO's Parameters, which also has Count, Item,
    /// Delete and Refresh.
    /// </summary>
    public class Parameters : IEnumerable
    {
        readonly List<Parameter> items = new List<Parameter>();
        public void Append(Parameter Object) => items.Add(Object);
        public IEnumerator GetEnumerator() => items.GetEnumerator();
    }

    // DATEDIFF(interval, date1, date2) counts the day, hour, minute or second boundaries crossed
    // from date1 to date2, as Access and SQL Server do.
    [SqliteFunction(Name = "DATEDIFF", Arguments = 3, FuncType = FunctionType.Scalar)]
    class DateDiffFunction : SqliteFunction
    {
        public override object Invoke(object[] args)
        {
            var from = Date(args[1]);
            var to = Date(args[2]);
            if (from == null || to == null) return null;
            long unit;
            // Only the d, y, h, n and s intervals are known in this stub. Access's yyyy, q, m, w
            // and ww, and SQL Server names such as day or hour, throw here.
            switch (Convert.ToString(args[0]).ToLowerInvariant())
            {
                case "d": case "y": unit = TimeSpan.TicksPerDay; break;
                case "h": unit = TimeSpan.TicksPerHour; break;
                case "n": unit = TimeSpan.TicksPerMinute; break;
                case "s": unit = TimeSpan.TicksPerSecond; break;
                default: throw new ArgumentException("Invalid procedure call or argument");
            }
            return to.Value.Ticks / unit - from.Value.Ticks / unit;
        }

        internal static DateTime? Date(object v) =>
            v == null || v is DBNull ? (DateTime?)null : v is DateTime d ? d : DateTime.Parse(Convert.ToString(v, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
    }

    // Year(), Month() and Day() of a date.
    [SqliteFunction(Name = "YEAR", Arguments = 1, FuncType = FunctionType.Scalar)]
    class YearFunction : SqliteFunction
    {
        public override object Invoke(object[] args) => DateDiffFunction.Date(args[0])?.Year;
    }

    [SqliteFunction(Name = "MONTH", Arguments = 1, FuncType = FunctionType.Scalar)]
    class MonthFunction : SqliteFunction
    {
        public override object Invoke(object[] args) => DateDiffFunction.Date(args[0])?.Month;
    }

    [SqliteFunction(Name = "DAY", Arguments = 1, FuncType = FunctionType.Scalar)]
    class DayFunction : SqliteFunction
    {
        public override object Invoke(object[] args) => DateDiffFunction.Date(args[0])?.Day;
    }

    // Now() and GetDate() give the local time in the text form the program stores its dates in.
    [SqliteFunction(Name = "NOW", Arguments = 0, FuncType = FunctionType.Scalar)]
    class NowFunction : SqliteFunction
    {
        public override object Invoke(object[] args) => DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
    }

    [SqliteFunction(Name = "GETDATE", Arguments = 0, FuncType = FunctionType.Scalar)]
    class GetDateFunction : NowFunction { }
}
