// Stands in for the ADODB Recordset, Fields and Field: the rows of a query on a Connection, of an
// XML file written by Save, or of fields appended for a recordset with no source, held in a
// DataTable. Reads, moves, Filter, AddNew/Update and Requery work on those rows; Save writes them
// as DataTable XML with its schema, which Open reads back.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;

namespace ADODB
{
    public class Recordset
    {
        internal DataTable Table = new DataTable("Recordset");
        DataRow[] view;
        int pos;
        string filter = "";
        Connection conn;
        string source;
        object[] args;

        public Recordset() { Fields = new Fields(this); }

        public Fields Fields { get; }
        public CursorLocationEnum CursorLocation { get; set; } = CursorLocationEnum.adUseServer;
        public CursorTypeEnum CursorType { get; set; } = CursorTypeEnum.adOpenForwardOnly;
        public Field this[object Index] => Fields[Index];
        public ObjectStateEnum State => view == null ? ObjectStateEnum.adStateClosed : ObjectStateEnum.adStateOpen;

        /// <summary>
        /// LockType and Options are ignored: every recordset here takes AddNew and field writes,
        /// where ADO's default read-only lock refuses them.
        /// </summary>
        public void Open(object Source = null, object ActiveConnection = null, CursorTypeEnum CursorType = CursorTypeEnum.adOpenUnspecified,
            LockTypeEnum LockType = LockTypeEnum.adLockUnspecified, int Options = -1)
        {
            if (view != null) throw new InvalidOperationException("Operation is not allowed when the object is open.");
            if (CursorType != CursorTypeEnum.adOpenUnspecified) this.CursorType = CursorType;
            var c = ActiveConnection as Connection;
            if (c == null && ActiveConnection is string s && s.Length > 0)
            {
                c = new Connection();
                c.Open(s);
            }
            var text = Source as string;
            if (c != null) Load(c, text, null);
            else if (!string.IsNullOrEmpty(text))
            {
                Table = new DataTable();
                Table.ReadXml(Connection.Native(text));
                Show();
            }
            else Show();
        }

        internal void Load(Connection c, string sql, object[] values)
        {
            if (c?.Db == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
            conn = c; source = sql; args = values;
            var rows = new List<object[]>();
            var table = new DataTable("Recordset");
            lock (c.Db)
                using (var cmd = c.Db.CreateCommand())
                {
                    cmd.CommandText = Connection.Translate(sql);
                    foreach (var v in values ?? new object[0]) cmd.Parameters.Add(new Mono.Data.Sqlite.SqliteParameter { Value = v ?? DBNull.Value });
                    using (var rd = cmd.ExecuteReader())
                    {
                        // A statement that returns no rows leaves the recordset closed, as in ADO.
                        if (rd.FieldCount == 0) return;
                        while (rd.Read())
                        {
                            var row = new object[rd.FieldCount];
                            for (int i = 0; i < row.Length; i++)
                            {
                                try { row[i] = rd.GetValue(i); }
                                catch (Exception) { row[i] = rd.GetString(i); }
                                if (row[i] is float f) row[i] = (double)f;
                            }
                            rows.Add(row);
                        }
                        for (int i = 0; i < rd.FieldCount; i++)
                        {
                            var vals = rows.Select(r => r[i]).Where(v => !(v is DBNull)).ToList();
                            var types = vals.Select(v => v.GetType()).Distinct().ToList();
                            Type t = types.Count == 1 ? types[0] : types.Count == 0 ? typeof(string) : typeof(object);
                            // Whole numbers that fit are Int32, as a Jet Long Integer is read.
                            if (t == typeof(long) && vals.All(v => (long)v >= int.MinValue && (long)v <= int.MaxValue))
                            {
                                t = typeof(int);
                                foreach (var r in rows) if (!(r[i] is DBNull)) r[i] = Convert.ToInt32(r[i]);
                            }
                            var name = rd.GetName(i);
                            if (table.Columns.Contains(name)) name += i;
                            var col = table.Columns.Add(name, t);
                            col.ExtendedProperties["AdoType"] = AdoType(rd.GetDataTypeName(i), t);
                        }
                    }
                }
            foreach (var r in rows) table.Rows.Add(r);
            Table = table;
            Show();
        }

        static DataTypeEnum AdoType(string declared, Type t)
        {
            var d = (declared ?? "").ToUpperInvariant();
            if (d.Contains("CHAR")) return DataTypeEnum.adVarWChar;
            if (d.Contains("TEXT") || d.Contains("CLOB")) return DataTypeEnum.adLongVarWChar;
            if (d.Contains("BIGINT")) return DataTypeEnum.adBigInt;
            if (d.Contains("INT")) return DataTypeEnum.adInteger;
            if (d.Contains("REAL") || d.Contains("FLOA") || d.Contains("DOUB")) return DataTypeEnum.adDouble;
            if (d.Contains("DATE") || d.Contains("TIME")) return DataTypeEnum.adDate;
            if (d.Contains("BLOB")) return DataTypeEnum.adLongVarBinary;
            return Fields.TypeOf(t);
        }

        void Show()
        {
            view = filter.Length == 0 ? Table.Rows.Cast<DataRow>().ToArray() : Table.Select(filter);
            pos = 0;
        }

        void Check()
        {
            if (view == null) throw new InvalidOperationException("Operation is not allowed when the object is closed.");
        }

        internal DataRow Row
        {
            get
            {
                if (EOF) throw new InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.");
                return view[pos];
            }
        }

        public bool EOF { get { Check(); return pos >= view.Length; } }

        // A forward-only server cursor cannot count its rows, and says -1.
        public int RecordCount
        {
            get
            {
                Check();
                return conn != null && CursorType == CursorTypeEnum.adOpenForwardOnly && CursorLocation != CursorLocationEnum.adUseClient ? -1 : view.Length;
            }
        }

        public string Filter
        {
            get => filter;
            set { Check(); filter = value ?? ""; Show(); }
        }

        public void MoveNext()
        {
            var unused = Row;
            pos++;
        }

        /// <summary>
        /// The new row goes only into the in-memory table; neither this nor Update writes it to the
        /// database, unlike ADO, whose Update sends it to the data source.
        /// </summary>
        public void AddNew()
        {
            Check();
            var r = Table.NewRow();
            Table.Rows.Add(r);
            view = view.Concat(new[] { r }).ToArray();
            pos = view.Length - 1;
        }

        // Values set on a field are already in the row.
        public void Update() { var unused = Row; }

        public void Requery()
        {
            Check();
            if (conn != null) Load(conn, source, args); else Show();
        }

        /// <summary>
        /// PersistFormat is ignored: both formats give DataTable XML with its schema, not ADO's
        /// binary ADTG or its own rowset XML.
        /// </summary>
        public void Save(string Destination, PersistFormatEnum PersistFormat = PersistFormatEnum.adPersistADTG)
        {
            Check();
            var path = Connection.Native(Destination);
            if (File.Exists(path)) throw new IOException("File '" + Destination + "' already exists.");
            Table.WriteXml(path, XmlWriteMode.WriteSchema);
        }

        public void Close()
        {
            Check();
            view = null;
        }
    }

    public class Fields : IEnumerable
    {
        readonly Recordset rs;
        internal Fields(Recordset rs) { this.rs = rs; }

        public int Count => rs.Table.Columns.Count;

        public Field this[object Index]
        {
            get
            {
                int i = Index is string name ? rs.Table.Columns.IndexOf(name) : Convert.ToInt32(Index);
                if (i < 0 || i >= Count) throw new IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.");
                return new Field(rs, i);
            }
        }

        public void Append(string Name, DataTypeEnum Type, int DefinedSize = 0)
        {
            var t = Type == DataTypeEnum.adInteger ? typeof(int) : Type == DataTypeEnum.adDouble ? typeof(double) : Type == DataTypeEnum.adDate ? typeof(DateTime)
                : Type == DataTypeEnum.adBigInt ? typeof(long) : Type == DataTypeEnum.adSingle ? typeof(float) : Type == DataTypeEnum.adSmallInt ? typeof(short)
                : Type == DataTypeEnum.adTinyInt ? typeof(byte) : typeof(string);
            rs.Table.Columns.Add(Name, t).ExtendedProperties["AdoType"] = Type;
        }

        internal static DataTypeEnum TypeOf(Type t) =>
            t == typeof(int) ? DataTypeEnum.adInteger : t == typeof(long) ? DataTypeEnum.adBigInt : t == typeof(double) ? DataTypeEnum.adDouble
            : t == typeof(float) ? DataTypeEnum.adSingle : t == typeof(short) ? DataTypeEnum.adSmallInt : t == typeof(byte) ? DataTypeEnum.adTinyInt
            : t == typeof(DateTime) ? DataTypeEnum.adDate : t == typeof(byte[]) ? DataTypeEnum.adLongVarBinary : DataTypeEnum.adVarWChar;

        public IEnumerator GetEnumerator()
        {
            for (int i = 0; i < Count; i++) yield return new Field(rs, i);
        }
    }

    public class Field
    {
        readonly Recordset rs;
        readonly int i;
        internal Field(Recordset rs, int i) { this.rs = rs; this.i = i; }

        public string Name => rs.Table.Columns[i].ColumnName;
        public DataTypeEnum Type =>
            rs.Table.Columns[i].ExtendedProperties["AdoType"] is DataTypeEnum t ? t : Fields.TypeOf(rs.Table.Columns[i].DataType);

        // A NULL column reads as DBNull.Value.
        public object Value
        {
            get => rs.Row[i];
            set => rs.Row[i] = value ?? DBNull.Value;
        }
    }
}
