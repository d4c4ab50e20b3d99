// Stands in for the ActiveX spreadsheet converter (AxXLSConverterX.AxXLSConverterXCtrl): a control the
// form places and configures (OcxState). CopySheet copies a worksheet from one workbook into
// another, as the last sheet; OpenXLSSaveAs writes a workbook's first sheet as DIF (9) or dBase
// (7, 8, 11). Workbooks are read and written through DocumentFormat.OpenXml. Both return 0 when
// done, else -1 with the reason in ErrorString; the Lotus formats are not written.
using System;
using System.ComponentModel;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace AxXLSConverterX
{
    /// <summary>
    /// Both methods read and write workbooks through DocumentFormat.OpenXml and report any
    /// exception only by returning -1, with its message left in ErrorString.
    /// </summary>
    public class AxXLSConverterXCtrl : System.Windows.Forms.Control, ISupportInitialize
    {
        private static readonly Encoding Latin1 = Encoding.GetEncoding(28591);

        public AxXLSConverterXCtrl() { Visible = false; }

        public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        public string Key { get; set; } = "";
        public string ErrorString { get; private set; } = "";

        public int CopySheet(string sourceFile, string sheetName, string destinationFile, string destinationSheetName,
            string password, string position, int options)
        {
            return Run(() =>
            {
                using (var source = SpreadsheetDocument.Open(sourceFile, false))
                using (var destination = SpreadsheetDocument.Open(destinationFile, true))
                {
                    WorksheetPart from = SheetPart(source, sheetName);
                    WorkbookPart book = destination.WorkbookPart;
                    WorksheetPart copy = book.AddPart(from);
                    // Shared strings point into the source's table: the copy holds them inline.
                    foreach (Cell cell in copy.Worksheet.Descendants<Cell>().Where(c => c.DataType != null && c.DataType.Value == CellValues.SharedString).ToList())
                    {
                        string text = CellText(source.WorkbookPart, cell);
                        cell.CellValue = null;
                        cell.DataType = CellValues.InlineString;
                        cell.InlineString = new InlineString(new Text(text));
                    }
                    copy.Worksheet.Save();
                    Sheets sheets = book.Workbook.Sheets;
                    string name = destinationSheetName;
                    for (int n = 2; sheets.Elements<Sheet>().Any(s => s.Name == name); n++) name = destinationSheetName + " (" + n + ")";
                    uint id = sheets.Elements<Sheet>().Select(s => s.SheetId.Value).DefaultIfEmpty(0u).Max() + 1;
                    sheets.Append(new Sheet { Name = name, SheetId = id, Id = book.GetIdOfPart(copy) });
                    book.Workbook.Save();
                }
            });
        }

        public int OpenXLSSaveAs(string sourceFile, int sheet, string outputFile, int format, int options)
        {
            return Run(() =>
            {
                List<string[]> rows;
                using (var source = SpreadsheetDocument.Open(sourceFile, false))
                {
                    Sheet first = source.WorkbookPart.Workbook.Sheets.Elements<Sheet>().ElementAt(Math.Max(0, sheet - 1));
                    var part = (WorksheetPart)source.WorkbookPart.GetPartById(first.Id);
                    rows = part.Worksheet.Descendants<Row>()
                        .Select(r => r.Elements<Cell>().Select(c => CellText(source.WorkbookPart, c)).ToArray()).ToList();
                }
                switch (format)
                {
                    case 9: WriteDif(outputFile, rows); break;
                    case 7: case 8: case 11: WriteDbf(outputFile, rows); break;
                    default: throw new NotSupportedException("Output format " + format + " is not written.");
                }
            });
        }

        private int Run(Action work)
        {
            try
            {
                ErrorString = "";
                work();
                return 0;
            }
            catch (Exception ex)
            {
                ErrorString = ex.Message;
                return -1;
            }
        }

        private static WorksheetPart SheetPart(SpreadsheetDocument doc, string name)
        {
            Sheet sheet = doc.WorkbookPart.Workbook.Sheets.Elements<Sheet>().FirstOrDefault(s => s.Name == name);
            if (sheet == null) throw new ArgumentException("No sheet named " + name);
            return (WorksheetPart)doc.WorkbookPart.GetPartById(sheet.Id);
        }

        private static string CellText(WorkbookPart book, Cell cell)
        {
            if (cell.DataType != null && cell.DataType.Value == CellValues.SharedString)
                return book.SharedStringTablePart.SharedStringTable.Elements<SharedStringItem>().ElementAt(int.Parse(cell.CellValue.Text)).InnerText;
            if (cell.DataType != null && cell.DataType.Value == CellValues.InlineString) return cell.InlineString.InnerText;
            return cell.CellValue?.Text ?? "";
        }

        private static void WriteDif(string file, List<string[]> rows)
        {
            int columns = rows.Select(r => r.Length).DefaultIfEmpty(0).Max();
            var dif = new StringBuilder();
            dif.Append("TABLE\r\n0,1\r\n\"EXCEL\"\r\nVECTORS\r\n0," + columns + "\r\n\"\"\r\nTUPLES\r\n0," + rows.Count + "\r\n\"\"\r\nDATA\r\n0,0\r\n\"\"\r\n");
            foreach (string[] row in rows)
            {
                dif.Append("-1,0\r\nBOT\r\n");
                for (int i = 0; i < columns; i++)
                {
                    string v = i < row.Length ? row[i] : "";
                    double d;
                    if (double.TryParse(v, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out d))
                        dif.Append("0," + v + "\r\nV\r\n");
                    else dif.Append("1,0\r\n\"" + v.Replace("\"", "\"\"") + "\"\r\n");
                }
            }
            dif.Append("-1,0\r\nEOD\r\n");
            File.WriteAllText(file, dif.ToString());
        }

        /// <summary>A dBase III table: the first row names the fields, all kept as text.</summary>
        private static void WriteDbf(string file, List<string[]> rows)
        {
            string[] head = rows.Count > 0 ? rows[0] : new string[0];
            var data = rows.Skip(1).ToList();
            int[] width = head.Select((h, i) => Math.Min(254, Math.Max(1, data.Select(r => i < r.Length ? r[i].Length : 0).DefaultIfEmpty(1).Max()))).ToArray();
            using (var w = new BinaryWriter(File.Create(file), Latin1))
            {
                DateTime now = DateTime.Now;
                w.Write((byte)3); w.Write((byte)(now.Year - 1900)); w.Write((byte)now.Month); w.Write((byte)now.Day);
                w.Write(data.Count);
                w.Write((short)(32 + 32 * head.Length + 1));
                w.Write((short)(1 + width.Sum()));
                w.Write(new byte[20]);
                for (int i = 0; i < head.Length; i++)
                {
                    byte[] name = new byte[11];
                    byte[] text = Encoding.ASCII.GetBytes(head[i].Length == 0 ? "FIELD" + (i + 1) : head[i]);
                    Array.Copy(text, name, Math.Min(10, text.Length));
                    w.Write(name); w.Write((byte)'C'); w.Write(0); w.Write((byte)width[i]); w.Write((byte)0); w.Write(new byte[14]);
                }
                w.Write((byte)0x0D);
                foreach (string[] row in data)
                {
                    w.Write((byte)' ');
                    for (int i = 0; i < head.Length; i++)
                        w.Write(Latin1.GetBytes((i < row.Length ? row[i] : "").PadRight(width[i]).Substring(0, width[i])));
                }
                w.Write((byte)0x1A);
            }
        }
    }
}
