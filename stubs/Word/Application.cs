// Stands in for the Microsoft Word automation host (ProgId "Word.Application") as the program
// reaches it through CreateObject: documents are files; Documents.Open reads one and
// Document.SaveAs writes its content to the new file, unchanged, whatever the format asked.
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;

namespace Word
{
    [ComVisible(true), ProgId("Word.Application")]
    public class Application
    {
        public Documents Documents { get; } = new Documents();

        public void Quit(object SaveChanges = null)
        {
            foreach (var doc in new List<Document>(Documents.Open_)) doc.Close(SaveChanges);
        }
    }

    public class Documents
    {
        internal readonly List<Document> Open_ = new List<Document>();

        public Document Open(object FileName)
        {
            var doc = new Document(this, (string)FileName, File.ReadAllBytes((string)FileName));
            Open_.Add(doc);
            return doc;
        }
    }

    public class Document
    {
        readonly Documents owner;
        string path;
        readonly byte[] content;

        internal Document(Documents owner, string path, byte[] content)
        {
            this.owner = owner;
            this.path = path;
            this.content = content;
        }

        public void SaveAs(object FileName, object FileFormat = null)
        {
            path = (string)FileName;
            File.WriteAllBytes(path, content);
        }

        // The content is unchanged, so closing with or without saving leaves the files as they are.
        public void Close(object SaveChanges = null) { owner.Open_.Remove(this); }
    }
}
