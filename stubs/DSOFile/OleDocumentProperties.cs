// Stands in for the Office document property reader/writer (DSOFile) as the program uses it: the
// summary properties (title, subject, author, comments, company) of a document are read from and
// saved into its information group. Documents here are RTF files (as the report engine's Word and
// rich text exports write them); a file of any other kind cannot be opened.
using System;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

namespace DSOFile
{
    public enum dsoFileOpenOptions
    {
        dsoOptionDefault = 0, dsoOptionDontAutoCreate = 1, dsoOptionUseMBCStringsForNewSets = 2,
        dsoOptionOpenReadOnlyIfNoWriteAccess = 4,
    }

    public class OleDocumentPropertiesClass
    {
        string path, text;
        bool readOnly;

        public SummaryProperties SummaryProperties { get; private set; }

        /// <summary>
        /// The Options flags are ignored in this stub, and only a text file that starts as RTF can
        /// be opened. DSOFile itself acts on these flags and reads the OLE property sets of
        /// compound documents.
        /// </summary>
        public void Open(string sfilename, bool ReadOnly = false, dsoFileOpenOptions Options = dsoFileOpenOptions.dsoOptionDefault)
        {
            var content = File.ReadAllText(sfilename);
            if (!content.StartsWith("{\\rtf")) throw new IOException("The document has no property set that can be opened: " + sfilename);
            path = sfilename;
            text = content;
            readOnly = ReadOnly;
            SummaryProperties = new SummaryProperties
            {
                Title = Read("title"), Subject = Read("subject"), Author = Read("author"),
                Comments = Read("doccomm"), Company = Read("\\*\\company"),
            };
        }

        public void Save()
        {
            if (path == null || readOnly) throw new InvalidOperationException("No document is open for writing.");
            var p = SummaryProperties;
            var info = "{\\info" + Group("title", p.Title) + Group("subject", p.Subject) + Group("author", p.Author) +
                Group("doccomm", p.Comments) + Group("\\*\\company", p.Company) + "}";
            int start = text.IndexOf("{\\info", StringComparison.Ordinal);
            if (start >= 0) text = text.Remove(start, GroupEnd(start) - start + 1).Insert(start, info);
            else
            {
                int fonts = text.IndexOf("{\\fonttbl", StringComparison.Ordinal);
                int at = fonts >= 0 ? GroupEnd(fonts) + 1 : "{\\rtf1".Length;
                text = text.Insert(at, info);
            }
            File.WriteAllText(path, text, new UTF8Encoding(false));
        }

        public void Close(bool SaveBeforeClose = false)
        {
            if (SaveBeforeClose && path != null) Save();
            path = null;
        }

        string Read(string name)
        {
            var m = Regex.Match(text, "\\{\\\\" + Regex.Escape(name.TrimStart('\\')) + " ((?:\\\\.|[^\\\\{}])*)\\}");
            return m.Success ? Regex.Replace(m.Groups[1].Value, "\\\\(.)", "$1") : "";
        }

        static string Group(string name, string value)
        {
            if (string.IsNullOrEmpty(value)) return "";
            var b = new StringBuilder("{\\" + name.TrimStart('\\') + " ");
            foreach (var ch in value)
                if (ch == '\\' || ch == '{' || ch == '}') b.Append('\\').Append(ch);
                else if (ch > 127) b.Append("\\u").Append((int)ch).Append('?');
                else b.Append(ch);
            return b.Append('}').ToString();
        }

        int GroupEnd(int start)
        {
            int depth = 0;
            for (int i = start; i < text.Length; i++)
            {
                if (text[i] == '\\') { i++; continue; }
                if (text[i] == '{') depth++;
                else if (text[i] == '}' && --depth == 0) return i;
            }
            return text.Length - 1;
        }
    }

    public class SummaryProperties
    {
        public string Title { get; set; }
        public string Subject { get; set; }
        public string Author { get; set; }
        public string Comments { get; set; }
        public string Company { get; set; }
    }
}
