// Stands in for the Microsoft Excel automation host (ProgId "Excel.Application"), which ExcelMan
// reaches through CreateObject. Only the members ExcelMan calls: a workbook file (.xlsx) is opened,
// its sheets renamed, a password set and saved through DocumentFormat.OpenXml.
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;

namespace Excel
{
    [ComVisible(true), ProgId("Excel.Application")]
    public class Application
    {
        /// <summary>
        /// Only stored here: in Excel, setting Visible shows or hides the application window, but
        /// this stub never shows anything.
        /// </summary>
        public bool Visible { get; set; }
        public Workbooks Workbooks { get; } = new Workbooks();

        public void Quit()
        {
            foreach (var book in Workbooks.Open_.ToArray()) book.Close(false);
        }
    }

    public class Workbooks
    {
        internal readonly System.Collections.Generic.List<Workbook> Open_ = new System.Collections.Generic.List<Workbook>();

        public Workbook Open(string Filename)
        {
            var book = new Workbook(this, Filename);
            Open_.Add(book);
            return book;
        }
    }

    public class Workbook
    {
        private readonly Workbooks owner;
        private readonly string path;
        private readonly MemoryStream data = new MemoryStream();
        private readonly SpreadsheetDocument doc;
        private string password;

        internal Workbook(Workbooks owner, string path)
        {
            this.owner = owner;
            this.path = path;
            using (var file = File.OpenRead(path)) file.CopyTo(data);
            doc = SpreadsheetDocument.Open(data, true, new OpenSettings { AutoSave = false });
            Worksheets = new Sheets(doc.WorkbookPart.Workbook);
        }

        public Sheets Worksheets { get; }

        /// <summary>Kept in the saved file as the workbook protection's password hash.</summary>
        public string Password { set { password = value; } }

        public void Save()
        {
            var wb = doc.WorkbookPart.Workbook;
            // In Excel, Workbook.Password is the password needed to open the file, but here it
            // only becomes the workbook-structure protection hash, so the saved file still opens
            // without it.
            if (password != null)
                wb.WorkbookProtection = password.Length == 0 ? null : new WorkbookProtection { WorkbookPassword = Hash(password).ToString("X4") };
            wb.Save();
            doc.Save();
            File.WriteAllBytes(path, data.ToArray());
        }

        public void Close(bool SaveChanges = false)
        {
            if (SaveChanges) Save();
            doc.Dispose();
            owner.Open_.Remove(this);
        }

        // The workbook's legacy password hash (ECMA-376 Part 4, workbookPassword).
        private static int Hash(string text)
        {
            int hash = 0;
            for (int i = 0; i < text.Length; i++)
            {
                int value = text[i] << (i + 1);
                hash ^= (value & 0x7fff) | (value >> 15);
            }
            return hash ^ text.Length ^ 0xCE4B;
        }
    }

    public class Sheets
    {
        private readonly DocumentFormat.OpenXml.Spreadsheet.Workbook workbook;

        internal Sheets(DocumentFormat.OpenXml.Spreadsheet.Workbook workbook) { this.workbook = workbook; }

        /// <summary>The sheet at the one-based position Index.</summary>
        public Worksheet Item(int Index)
        {
            return new Worksheet(workbook.Sheets.Elements<Sheet>().ElementAt(Index - 1));
        }
    }

    public class Worksheet
    {
        private readonly Sheet sheet;

        internal Worksheet(Sheet sheet) { this.sheet = sheet; }

        public string Name
        {
            get { return sheet.Name; }
            set { sheet.Name = value; }
        }
    }
}
