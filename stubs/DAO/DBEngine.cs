// Stands in for Microsoft Data Access Objects (DAO): DBEngine.CompactDatabase compacts the database
// file SrcName into the new file DstName, through SQLite's VACUUM INTO.
using System.IO;
using ADODB;

namespace DAO
{
    public class DBEngine
    {
        public void CompactDatabase(string SrcName, string DstName)
        {
            var target = DstName.Trim().Replace('\\', Path.DirectorySeparatorChar);
            if (File.Exists(target)) throw new IOException("Database already exists.");
            var con = new Connection();
            con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + SrcName);
            var cmd = new Command { ActiveConnection = con, CommandText = "VACUUM INTO ?" };
            cmd.Parameters.Append(cmd.CreateParameter("target", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, target));
            cmd.Execute();
            con.Close();
        }
    }
}
