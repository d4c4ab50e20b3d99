// Stands in for the wPDF control (wPDF.PDFControl) as the program uses it: it rewrites an existing
// PDF (InputFileName) into the file named at BeginDoc, with the document information set (title,
// author, subject, keywords, producer, dates), through PDFsharp. No licence of its own. PDFsharp
// writes its own Producer entry, so the producer given goes into the Creator entry.
using System;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;

namespace wPDF
{
    public enum eInputFileMode { eInputFileMode_NewFile = 0 }

    public class PDFControl : IDisposable
    {
        string outputFile;

        public string InfoAuthor { get; set; } = "";
        public string InfoTitle { get; set; } = "";
        public string InfoSubject { get; set; } = "";
        public string InfoKeywords { get; set; } = "";
        public string InfoProducer { get; set; } = "";
        public DateTime InfoDate { get; set; } = DateTime.Now;
        public DateTime InfoModDate { get; set; } = DateTime.Now;
        public eInputFileMode InputFileMode { get; set; }
        public string InputFileName { get; set; } = "";

        public void SetLicense(string Name, string Key, uint Code) { }

        public bool BeginDoc(string FileName)
        {
            outputFile = FileName;
            return true;
        }

        public void EndDoc()
        {
            using (var source = PdfReader.Open(InputFileName, PdfDocumentOpenMode.Import))
            using (var doc = new PdfDocument())
            {
                foreach (var page in source.Pages) doc.AddPage(page);
                doc.Info.Title = InfoTitle;
                doc.Info.Author = InfoAuthor;
                doc.Info.Subject = InfoSubject;
                doc.Info.Keywords = InfoKeywords;
                doc.Info.Creator = InfoProducer;
                doc.Info.CreationDate = InfoDate;
                doc.Info.ModificationDate = InfoModDate;
                doc.Save(outputFile);
            }
        }

        public void Dispose() { }
    }
}
