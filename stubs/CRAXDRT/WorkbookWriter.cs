// Stands in for the report engine's (CRAXDRT) Excel exports: writes the report's text lines as a
// workbook through DocumentFormat.OpenXml, one worksheet with a row a line and a data row's fields
// in cells of their own.
using System.Collections.Generic;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Spreadsheet;
using CellText = DocumentFormat.OpenXml.Spreadsheet.Text;

namespace CRAXDRT
{
    static class WorkbookWriter
    {
        internal static void Write(string file, List<string> lines)
        {
            using (var doc = SpreadsheetDocument.Create(file, SpreadsheetDocumentType.Workbook))
            {
                var book = doc.AddWorkbookPart();
                book.Workbook = new Workbook();
                var sheet = book.AddNewPart<WorksheetPart>();
                var data = new SheetData();
                foreach (var line in lines)
                {
                    var row = new Row();
                    foreach (var field in line.Split('\t'))
                        row.Append(new Cell { DataType = CellValues.InlineString, InlineString = new InlineString(new CellText(field) { Space = SpaceProcessingModeValues.Preserve }) });
                    data.Append(row);
                }
                sheet.Worksheet = new Worksheet(data);
                book.Workbook.AppendChild(new Sheets(new Sheet { Id = book.GetIdOfPart(sheet), SheetId = 1, Name = "Sheet1" }));
            }
        }
    }
}
