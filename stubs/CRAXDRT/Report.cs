// Stands in for the report engine's automation objects (CRAXDRT: Application, Report, Export,
// PrintOut). A plain stand-in: it reads a report file in the small text format below, keeps the
// parameter values, selection formulas, logins and printer set on it, and exports the title,
// parameter values, selection formulas and rows into the asked format (a real PDF through PDFsharp).
//
// Report file format: one item a line, "key: value", fields split by "|"; blank lines and lines
// starting with ";" are skipped.
//   title: Sales by region
//   comments: Monthly figures
//   table: Orders | sales.mdb | OrderID, Region, Amount
//   parameter: Region | string | discrete | multiple | North; South
//       (name | kind: string, number, currency, boolean, date, time, datetime |
//        discrete or range | single or multiple | default values split by ";")
//   formula: Total | Sum({Orders.Amount})
//   record selection: {Orders.Region} = "North"
//   group selection: Sum({Orders.Amount}) > 0
//   section: GH1 | {Orders.Region}  (sections named GH... are group headers of the field named;
//                                     as the report is formatted, a header's Format is raised once
//                                     a group, its field object holding that group's value)
//   row: 1 | North | 10.5           (a data row, its fields in the order of the tables' fields; a
//                                     report with no row is blank)
//   [subreport Details]             (the lines after it, up to the next [subreport ...], make the
//                                     subreport, placed in the last section named before it)
//   value: Region | South           (a current value of a parameter, and a current range with its
//   range: Amount | 5 | 20 | 3       CRRangeInfo flags; a login property of a table: an export
//   login: Orders | User ID | sa     in the engine's own format saves the report with them, the
//                                     password left out)
// Only the rows that each "{Table.Field} = value" of the record and group selection formulas keeps
// are rendered (a term naming no field of the tables is left out; a value may stand in ToNumber(...)
// or cdate('...')). The Excel formats are written as a workbook.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace CRAXDRT
{
    public class Application
    {
        public Report OpenReport(string FilePathName, object OpenMethod = null)
        {
            if (!File.Exists(FilePathName)) throw new FileNotFoundException("File not found.", FilePathName);
            return Report.Parse(File.ReadAllLines(FilePathName), FilePathName);
        }

        public bool CanClose() { return true; }
    }

    public class Report
    {
        internal string FilePath;
        internal readonly List<string[]> Rows = new List<string[]>();
        readonly Dictionary<string, Report> subreports = new Dictionary<string, Report>(StringComparer.OrdinalIgnoreCase);
        string printer = "", printerPort = "";

        public string ReportTitle { get; set; } = "";
        public string ReportComments { get; set; } = "";
        public string RecordSelectionFormula { get; set; } = "";
        public string GroupSelectionFormula { get; set; } = "";
        public CRFormulaSyntax FormulaSyntax { get; set; }
        public bool DisplayProgressDialog { get; set; } = true;
        public bool EnableParameterPrompting { get; set; } = true;
        public CRPaperSize PaperSize { get; set; }
        public CRPaperOrientation PaperOrientation { get; set; }
        public Database Database { get; } = new Database();
        public ParameterFieldDefinitions ParameterFields { get; } = new ParameterFieldDefinitions();
        public FormulaFieldDefinitions FormulaFields { get; } = new FormulaFieldDefinitions();
        public Sections Sections { get; } = new Sections();
        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public PrintingStatus PrintingStatus { get { return new PrintingStatus(Render().Count / 50 + 1); } }
        public int NumberOfGroup { get { return Sections.Count(s => s.Name.StartsWith("GH", StringComparison.OrdinalIgnoreCase)); } }

        internal static Report Parse(IEnumerable<string> lines, string path)
        {
            var report = new Report { FilePath = path };
            var current = report;
            foreach (var raw in lines)
            {
                var line = raw.Trim();
                if (line.Length == 0 || line.StartsWith(";")) continue;
                if (line.StartsWith("[subreport ", StringComparison.OrdinalIgnoreCase) && line.EndsWith("]"))
                {
                    var name = line.Substring(11, line.Length - 12).Trim();
                    if (report.Sections.Count == 0) report.Sections.Add(new Section("D"));
                    report.Sections.Last().ReportObjects.Add(new SubreportObject(name));
                    report.subreports[name] = current = new Report { FilePath = path };
                    continue;
                }
                int colon = line.IndexOf(':');
                if (colon < 0) throw new FormatException("Not a report line: " + line);
                var key = line.Substring(0, colon).Trim().ToLowerInvariant();
                var value = line.Substring(colon + 1).Trim();
                var f = value.Split('|').Select(s => s.Trim()).ToArray();
                switch (key)
                {
                    case "title": current.ReportTitle = value; break;
                    case "comments": current.ReportComments = value; break;
                    case "record selection": current.RecordSelectionFormula = value; break;
                    case "group selection": current.GroupSelectionFormula = value; break;
                    case "formula": current.FormulaFields.Add(new FormulaFieldDefinition(f[0], f.Length > 1 ? f[1] : "")); break;
                    case "row": current.Rows.Add(f); break;
                    case "table":
                        current.Database.Tables.Add(new DatabaseTable(f[0], f.Length > 1 ? f[1] : "",
                            f.Length > 2 ? f[2].Split(',').Select(s => s.Trim()).Where(s => s.Length > 0) : new string[0]));
                        break;
                    case "section":
                        var section = new Section(f[0]);
                        if (f.Length > 1) section.ReportObjects.Add(new FieldObject(f[1]));
                        current.Sections.Add(section);
                        break;
                    case "value": current.ParameterFields.First(p => p.ParameterFieldName == f[0]).AddCurrentValue(f[1]); break;
                    case "range": current.ParameterFields.First(p => p.ParameterFieldName == f[0]).AddCurrentRange(f[1], f[2], (CRRangeInfo)int.Parse(f[3])); break;
                    case "login":
                        var login = current.Database.Tables.First(t => t.Name == f[0]).ConnectionProperties;
                        if (login.Any(c => string.Equals(c.Name, f[1], StringComparison.OrdinalIgnoreCase))) login[f[1]].Value = f[2];
                        else login.Add(f[1], f[2]);
                        break;
                    case "parameter":
                        current.ParameterFields.Add(new ParameterFieldDefinition(f[0], f.Length > 1 ? f[1] : "string",
                            f.Length > 2 && f[2].Equals("range", StringComparison.OrdinalIgnoreCase),
                            f.Length > 3 && f[3].Equals("multiple", StringComparison.OrdinalIgnoreCase),
                            f.Length > 4 ? f[4].Split(';').Select(s => s.Trim()).Where(s => s.Length > 0) : new string[0]));
                        break;
                    default: throw new FormatException("Unknown report item: " + key);
                }
            }
            return report;
        }

        public Report OpenSubreport(string pSubreportName)
        {
            Report sub;
            if (!subreports.TryGetValue(pSubreportName, out sub)) throw new IndexOutOfRangeException("Subreport not found: " + pSubreportName);
            return sub;
        }

        public void DiscardSavedData() { }

        // A two-dimensional array [field, row] of the rows the report selects; a report with no
        // such rows gives one empty cell.
        public object GetNextRows(int StartRowN, int NRows)
        {
            var rows = Selected().Skip(Math.Max(StartRowN, 0)).Take(NRows).ToList();
            if (rows.Count == 0) return new object[1, 1];
            var result = new object[rows.Max(r => r.Length), rows.Count];
            for (int r = 0; r < rows.Count; r++)
                for (int c = 0; c < rows[r].Length; c++) result[c, r] = rows[r][c];
            return result;
        }

        public void SelectPrinter(string pDriverName, string pPrinterName, string pPortName)
        {
            printer = pPrinterName ?? "";
            printerPort = pPortName ?? "";
        }

        // No printer device here: each copy of the pages asked for is added to a spool file named
        // after the selected printer in the temporary folder.
        public void PrintOut(object promptUser = null, object numberOfCopy = null, object collated = null, object startPageN = null, object stopPageN = null)
        {
            var lines = Render();
            int from = Convert.ToInt32(startPageN ?? 0), to = Convert.ToInt32(stopPageN ?? 0);
            if (from > 0) lines = lines.Skip((from - 1) * 50).Take((Math.Max(to, from) - from + 1) * 50).ToList();
            var name = printer.Length > 0 ? printer : "default";
            foreach (var c in Path.GetInvalidFileNameChars()) name = name.Replace(c, '_');
            var spool = Path.Combine(Path.GetTempPath(), name + ".prn");
            for (int i = 0; i < Convert.ToInt32(numberOfCopy ?? 1); i++)
                File.AppendAllText(spool, string.Join(Environment.NewLine, lines) + Environment.NewLine + "\f");
        }

        public void Export(object promptUser = null)
        {
            var file = ExportOptions.DiskFileName;
            if (ExportOptions.DestinationType != CRExportDestinationType.crEDTDiskFile || string.IsNullOrEmpty(file))
                throw new InvalidOperationException("Export needs a disk file destination.");
            var lines = Render();
            switch (ExportOptions.FormatType)
            {
                case CRExportFormatType.crEFTPortableDocFormat:
                    PdfWriter.Write(file, ReportTitle, lines, PaperSize, PaperOrientation);
                    break;
                case CRExportFormatType.crEFTExcel50:
                case CRExportFormatType.crEFTExcel50Tabular:
                case CRExportFormatType.crEFTExcel70:
                case CRExportFormatType.crEFTExcel70Tabular:
                case CRExportFormatType.crEFTExcel80:
                case CRExportFormatType.crEFTExcel80Tabular:
                case CRExportFormatType.crEFTExcel97:
                    WorkbookWriter.Write(file, lines);
                    break;
                case CRExportFormatType.crEFTCrystalReport:
                    File.WriteAllLines(file, Save());
                    break;
                case CRExportFormatType.crEFTRichText:
                case CRExportFormatType.crEFTExactRichText:
                case CRExportFormatType.crEFTEditableRichText:
                case CRExportFormatType.crEFTWordForWindows:
                    File.WriteAllText(file, "{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\f0\\fs20 " +
                        string.Join("\\par\r\n", lines.Select(RtfEscape)) + "\\par\r\n}");
                    break;
                case CRExportFormatType.crEFTHTML32Standard:
                case CRExportFormatType.crEFTHTML40:
                case CRExportFormatType.crEFTExplorer32Extend:
                case CRExportFormatType.crEFTNetScape20:
                    File.WriteAllText(file, "<html><head><title>" + System.Net.WebUtility.HtmlEncode(ReportTitle) +
                        "</title></head><body><pre>" + System.Net.WebUtility.HtmlEncode(string.Join("\n", lines)) + "</pre></body></html>");
                    break;
                default:
                    File.WriteAllLines(file, lines);
                    break;
            }
        }

        static string RtfEscape(string s)
        {
            var b = new StringBuilder();
            foreach (var ch in s)
                if (ch == '\\' || ch == '{' || ch == '}') b.Append('\\').Append(ch);
                else if (ch > 127) b.Append("\\u").Append((int)ch).Append('?');
                else b.Append(ch);
            return b.ToString();
        }

        // The report as text lines: title, comments, parameter values, selection formulas, rows.
        internal List<string> Render()
        {
            var lines = new List<string> { ReportTitle };
            if (ReportComments.Length > 0) lines.Add(ReportComments);
            foreach (var p in ParameterFields) lines.Add("Parameter " + p.ParameterFieldName + " = " + p.DescribeValues());
            if (RecordSelectionFormula.Length > 0) lines.Add("Record selection: " + RecordSelectionFormula);
            if (GroupSelectionFormula.Length > 0) lines.Add("Group selection: " + GroupSelectionFormula);
            var rows = Selected();
            foreach (var section in Sections)
            {
                var field = section.Name.StartsWith("GH", StringComparison.OrdinalIgnoreCase) ? section.ReportObjects.OfType<FieldObject>().FirstOrDefault() : null;
                int at = field == null ? -1 : FieldIndex(field.Field);
                if (at < 0) continue;
                foreach (var value in rows.Where(r => at < r.Length).Select(r => r[at]).Distinct())
                {
                    field.Value = value;
                    section.OnFormat();
                }
            }
            foreach (var row in rows) lines.Add(string.Join("\t", row));
            foreach (var sub in subreports)
                if (Sections.All(s => !s.Suppress || !s.ReportObjects.OfType<SubreportObject>().Any(o => o.SubReportName == sub.Key)))
                    lines.AddRange(sub.Value.Render().Select(l => "  " + l));
            return lines;
        }

        // The report in its own file format as it stands, with the parameter values, selection
        // formulas and logins (but no password) set on it; its subreports follow its last section.
        internal List<string> Save()
        {
            var lines = new List<string> { "title: " + ReportTitle };
            if (ReportComments.Length > 0) lines.Add("comments: " + ReportComments);
            foreach (var t in Database.Tables)
                lines.Add("table: " + t.Name + " | " + t.Location + " | " + string.Join(", ", t.Fields.Select(d => d.DatabaseFieldName)));
            foreach (var p in ParameterFields) lines.AddRange(p.Save());
            foreach (var f in FormulaFields) lines.Add("formula: " + f.FormulaFieldName + " | " + f.Text);
            if (RecordSelectionFormula.Length > 0) lines.Add("record selection: " + RecordSelectionFormula);
            if (GroupSelectionFormula.Length > 0) lines.Add("group selection: " + GroupSelectionFormula);
            foreach (var s in Sections)
                lines.Add("section: " + s.Name + string.Concat(s.ReportObjects.OfType<FieldObject>().Take(1).Select(o => " | " + o.Field)));
            foreach (var row in Rows) lines.Add("row: " + string.Join(" | ", row));
            foreach (var t in Database.Tables)
                lines.AddRange(t.ConnectionProperties.Where(c => !string.Equals(c.Name, "password", StringComparison.OrdinalIgnoreCase)).Select(c => "login: " + t.Name + " | " + c.Name + " | " + Text.Format(c.Value)));
            foreach (var sub in subreports)
            {
                lines.Add("[subreport " + sub.Key + "]");
                lines.AddRange(sub.Value.Save());
            }
            return lines;
        }

        List<string[]> Selected()
        {
            var terms = Regex.Matches(RecordSelectionFormula + " " + GroupSelectionFormula,
                @"\{([^}]+)\}\s*=\s*(?:'((?:[^']|'')*)'|(?i:cdate)\('((?:[^']|'')*)'\)|""([^""]*)""|(?i:tonumber)\(([^)]*)\)|([^\s)]+))").Cast<Match>()
                .Select(m => Tuple.Create(FieldIndex(m.Groups[1].Value), m.Groups[2].Success ? m.Groups[2].Value.Replace("''", "'") :
                    m.Groups[3].Success ? m.Groups[3].Value.Replace("''", "'") : m.Groups[4].Success ? m.Groups[4].Value :
                    m.Groups[5].Success ? m.Groups[5].Value.Trim() : m.Groups[6].Value))
                .Where(t => t.Item1 >= 0).ToList();
            return Rows.Where(r => terms.All(t => t.Item1 < r.Length && r[t.Item1] == t.Item2)).ToList();
        }

        // A field's place in a row, by "Table.Field" (braces allowed); -1 for no field of the tables.
        int FieldIndex(string name)
        {
            var fields = Database.Tables.SelectMany(t => t.Fields.Select(f => t.Name + "." + f.DatabaseFieldName)).ToList();
            return fields.FindIndex(f => string.Equals(f, name.Trim('{', '}', ' '), StringComparison.OrdinalIgnoreCase));
        }

        public override string ToString() { return string.Join(Environment.NewLine, Render()); }
    }

    public class ExportOptions
    {
        public CRExportDestinationType DestinationType { get; set; }
        public CRExportFormatType FormatType { get; set; }
        public string DiskFileName { get; set; } = "";
    }

    public class PrintingStatus
    {
        internal PrintingStatus(int pages) { NumberOfPages = pages; }
        public int NumberOfPages { get; }
    }

    static class Text
    {
        internal static string Format(object v)
        {
            if (v is DateTime) return ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            return Convert.ToString(v, CultureInfo.InvariantCulture);
        }
    }
}
