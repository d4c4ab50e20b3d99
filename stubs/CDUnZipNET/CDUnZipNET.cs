// Stands in for the DynaZip unzip class (CDUnZipNET) as the program uses it: setting ActionDZ to
// extract writes the entries of ZIPFile that match Filespec into Destination, through
// System.IO.Compression.
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text.RegularExpressions;

public class CDUnZipNET
{
    public enum DUZACTION { DZ_ACTION_EXTRACT = 8 }

    public bool AllQuiet { get; set; }
    public string ZIPFile { get; set; } = "";
    public string Filespec { get; set; } = "*.*";
    public string Destination { get; set; } = "";
    // With RecurseFlag the entries in the archive's folders match too; with NoDirectoryItemsFlag
    // every entry is written straight into Destination, without its folder names.
    public bool RecurseFlag { get; set; }
    public bool NoDirectoryItemsFlag { get; set; }
    DUZACTION action;

    public DUZACTION ActionDZ
    {
        get { return action; }
        set { action = value; if (value == DUZACTION.DZ_ACTION_EXTRACT) Extract(); }
    }

    void Extract()
    {
        var spec = new Regex("^" + Regex.Escape(Filespec == "*.*" ? "*" : Filespec).Replace("\\*", ".*").Replace("\\?", ".") + "$", RegexOptions.IgnoreCase);
        var dest = Destination.TrimEnd('\\', '/');
        Directory.CreateDirectory(dest);
        using (var zip = ZipFile.OpenRead(ZIPFile))
            foreach (var entry in zip.Entries.Where(e => e.Name.Length > 0 && spec.IsMatch(e.Name)))
            {
                var folder = entry.FullName.Substring(0, entry.FullName.Length - entry.Name.Length);
                if (folder.Length > 0 && !RecurseFlag) continue;
                var target = dest + "/" + (NoDirectoryItemsFlag ? entry.Name : entry.FullName);
                Directory.CreateDirectory(target.Substring(0, target.LastIndexOf('/')));
                entry.ExtractToFile(target, true);
            }
    }
}
