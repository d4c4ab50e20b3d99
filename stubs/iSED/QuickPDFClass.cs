// Stands in for the Quick PDF library (iSED.QuickPDFClass): loads, merges, saves and encrypts PDF
// files through PDFsharp. The stand-in has no licence of its own: a non-empty unlock key unlocks it.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using PdfSharp.Pdf.Security;

namespace iSED
{
    public class QuickPDFClass
    {
        // Each loaded document is the list of PDF files (as bytes) whose pages it holds, in order.
        readonly Dictionary<int, List<byte[]>> documents = new Dictionary<int, List<byte[]>>();
        int selected, nextID = 1, unlocked;

        public int UnlockKey(string LicenseKey)
        {
            unlocked = string.IsNullOrEmpty(LicenseKey) ? 0 : 1;
            return unlocked;
        }

        public int Unlocked() { return unlocked; }

        public int LoadFromFile(string FileName)
        {
            if (!File.Exists(FileName)) return 0;
            selected = nextID++;
            documents[selected] = new List<byte[]> { File.ReadAllBytes(FileName) };
            return 1;
        }

        public int SelectedDocument() { return selected; }

        public int SelectDocument(int DocumentID)
        {
            if (!documents.ContainsKey(DocumentID)) return 0;
            selected = DocumentID;
            return 1;
        }

        // Appends the pages of the given document to the selected one; the given one is removed.
        public int MergeDocument(int DocumentID)
        {
            if (DocumentID == selected || !documents.ContainsKey(DocumentID) || !documents.ContainsKey(selected)) return 0;
            documents[selected].AddRange(documents[DocumentID]);
            documents.Remove(DocumentID);
            return 1;
        }

        public int SaveToFile(string FileName)
        {
            if (!documents.ContainsKey(selected)) return 0;
            using (var doc = new PdfDocument())
            {
                foreach (var part in documents[selected])
                    using (var source = PdfReader.Open(new MemoryStream(part), PdfDocumentOpenMode.Import))
                    {
                        if (doc.PageCount == 0) CopyInfo(source, doc);
                        foreach (var page in source.Pages) doc.AddPage(page);
                    }
                doc.Save(FileName);
            }
            return 1;
        }

        public int RemoveDocument(int DocumentID)
        {
            if (!documents.Remove(DocumentID)) return 0;
            if (selected == DocumentID) selected = documents.Keys.LastOrDefault();
            return 1;
        }

        // The permission bits of the PDF standard security handler, for EncryptFile.
        public int Permissions(int CanPrint, int CanCopy, int CanChange, int CanAnnotate, int CanFillIn, int CanExtract, int CanAssemble, int CanPrintFull)
        {
            return (CanPrint != 0 ? 4 : 0) | (CanChange != 0 ? 8 : 0) | (CanCopy != 0 ? 16 : 0) | (CanAnnotate != 0 ? 32 : 0) |
                (CanFillIn != 0 ? 256 : 0) | (CanExtract != 0 ? 512 : 0) | (CanAssemble != 0 ? 1024 : 0) | (CanPrintFull != 0 ? 2048 : 0);
        }

        // Strength 0 is 40-bit, 1 is 128-bit encryption.
        public int EncryptFile(string InputFileName, string OutputFileName, string Owner, string User, int Strength, int Permissions)
        {
            if (!File.Exists(InputFileName)) return 0;
            using (var source = PdfReader.Open(InputFileName, PdfDocumentOpenMode.Import))
            using (var doc = new PdfDocument())
            {
                CopyInfo(source, doc);
                foreach (var page in source.Pages) doc.AddPage(page);
                var security = doc.SecuritySettings;
                if (Strength == 0) doc.SecurityHandler.SetEncryptionToV1();
                else doc.SecurityHandler.SetEncryption(PdfDefaultEncryption.V2With128Bits);
                security.OwnerPassword = Owner;
                security.UserPassword = User;
                security.PermitPrint = (Permissions & 4) != 0;
                security.PermitModifyDocument = (Permissions & 8) != 0;
                security.PermitExtractContent = (Permissions & 16) != 0;
                security.PermitAnnotations = (Permissions & 32) != 0;
                security.PermitFormsFill = (Permissions & 256) != 0;
                security.PermitAssembleDocument = (Permissions & 1024) != 0;
                security.PermitFullQualityPrint = (Permissions & 2048) != 0;
                doc.Save(OutputFileName);
            }
            return 1;
        }

        static void CopyInfo(PdfDocument from, PdfDocument to)
        {
            foreach (var key in from.Info.Elements.Keys) to.Info.Elements[key] = from.Info.Elements[key];
        }
    }
}
