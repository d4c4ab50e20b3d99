// Stands in for Microsoft ADO Extensions for DDL and Security (ADOX): the Catalog of an open ADODB
// connection lists the database's real tables and their columns. A SQLite file holds no stored
// procedures, so Procedures is empty.
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using ADODB;

namespace ADOX
{
    public class Catalog
    {
        public object ActiveConnection { get; set; }

        public IEnumerable Tables
        {
            get
            {
                var con = (Connection)ActiveConnection;
                var rs = con.OpenSchema(SchemaEnum.adSchemaTables);
                var list = new List<Table>();
                for (; !rs.EOF; rs.MoveNext())
                    list.Add(new Table { Name = (string)rs["TABLE_NAME"].Value, Type = (string)rs["TABLE_TYPE"].Value, con = con });
                return list;
            }
        }

        public Procedures Procedures { get; } = new Procedures();
    }

    public class Table
    {
        internal Connection con;
        public string Name { get; set; }
        public string Type { get; set; }

        public IEnumerable Columns
        {
            get
            {
                var rs = new Recordset();
                rs.Open("SELECT * FROM [" + Name + "] WHERE 0 = 1", con);
                return rs.Fields.Cast<Field>().Select(f => new Column { Name = f.Name, Type = f.Type }).ToList();
            }
        }
    }

    public class Column
    {
        public string Name { get; set; }
        public DataTypeEnum Type { get; set; }
    }

    public class Procedure
    {
        public string Name { get; set; }
    }

    public class Procedures
    {
        readonly List<Procedure> items = new List<Procedure>();
        public int Count => items.Count;
        public Procedure this[object Index] => items[System.Convert.ToInt32(Index)];
    }
}
