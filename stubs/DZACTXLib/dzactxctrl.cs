// Stands in for the DynaZip zip control (DZACTXLib.dzactxctrl) as the program uses it: setting
// ActionDZ to add writes the files of ItemList (quoted paths or patterns, split by spaces) into
// ZIPFile, with the compression level, password and flags given, through SharpZipLib.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using ICSharpCode.SharpZipLib.Zip;

namespace DZACTXLib
{
    public enum DZACTION { DZ_ACTION_ADD = 4, ADDFILES = 4 }

    public enum CompFactor { CompFx0, CompFx1, CompFx2, CompFx3, CompFx4, CompFx5, CompFx6, CompFx7, CompFx8, CompFx9 }

    public class dzactxctrl
    {
        public string ItemList { get; set; } = "";
        public string ZIPFile { get; set; } = "";
        public bool NoDirectoryEntriesFlag { get; set; }
        public bool NoDirectoryNamesFlag { get; set; }
        public bool DeleteOriginalFlag { get; set; }
        public bool EncryptFlag { get; set; }
        public string EncryptCode { get; set; } = "";
        public bool QuietFlag { get; set; }
        public CompFactor CompressionFactor { get; set; } = CompFactor.CompFx6;
        DZACTION action;

        public DZACTION ActionDZ
        {
            get { return action; }
            set { action = value; if (value == DZACTION.DZ_ACTION_ADD) AddFiles(); }
        }

        void AddFiles()
        {
            var files = Regex.Matches(ItemList ?? "", "\"([^\"]*)\"|(\\S+)").Cast<Match>()
                .Select(m => m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value)
                .Where(s => s.Length > 0).SelectMany(Expand).ToList();
            using (var zip = new ZipOutputStream(File.Create(ZIPFile)))
            {
                zip.SetLevel((int)CompressionFactor);
                if (EncryptFlag && !string.IsNullOrEmpty(EncryptCode)) zip.Password = EncryptCode;
                foreach (var file in files)
                {
                    var name = NoDirectoryNamesFlag ? FileName(file) : Regex.Replace(file, "^([A-Za-z]:)?[\\\\/]+", "").Replace('\\', '/');
                    zip.PutNextEntry(new ZipEntry(name) { DateTime = File.GetLastWriteTime(file) });
                    using (var source = File.OpenRead(file)) source.CopyTo(zip);
                    zip.CloseEntry();
                }
            }
            if (DeleteOriginalFlag) foreach (var file in files) File.Delete(file);
        }

        // A path whose file name holds * or ? stands for the files it matches.
        static IEnumerable<string> Expand(string item)
        {
            var name = FileName(item);
            if (name.IndexOfAny(new[] { '*', '?' }) < 0) return new[] { item };
            var dir = item.Substring(0, item.Length - name.Length);
            return Directory.GetFiles(dir.Length > 0 ? dir : ".", name);
        }

        static string FileName(string path) { return path.Split('\\', '/').Last(); }
    }
}
