// Stands in for Microsoft Jet and Replication Objects (JRO): JetEngine.CompactDatabase compacts the
// database named by the source connection string into the new file named by the target's
// Data Source, through SQLite's VACUUM INTO.
using System;
using System.IO;
using System.Linq;
using ADODB;

namespace JRO
{
    public class JetEngine
    {
        public void CompactDatabase(string SourceConnection, string Destconnection)
        {
            var part = Destconnection.Split(';').FirstOrDefault(p => p.Trim().StartsWith("Data Source=", StringComparison.OrdinalIgnoreCase));
            var target = (part == null ? Destconnection : part.Substring(part.IndexOf('=') + 1)).Trim().Replace('\\', Path.DirectorySeparatorChar);
            if (File.Exists(target)) throw new IOException("Database already exists.");
            var con = new Connection();
            con.Open(SourceConnection);
            var cmd = new Command { ActiveConnection = con, CommandText = "VACUUM INTO ?" };
            cmd.Parameters.Append(cmd.CreateParameter("target", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, target));
            cmd.Execute();
            con.Close();
        }
    }

    public class JetEngineClass : JetEngine { }
}
