// Stands in for the Quick PDF library (iSED.QuickPDFClass), which works only once unlocked with a
// licence key. A licence stand-in: no licence is held here, so it always refuses. UnlockKey never
// unlocks it, and clsMarsPDF then stops with its own "Could not obtain license for PDF Library".
// The members the program calls behind that check are here for the build alone: the locked
// library does nothing and answers 0.
namespace iSED
{
    public class QuickPDFClass
    {
        public int UnlockKey(string LicenseKey) { return 0; }

        public int Unlocked() { return 0; }

        public int LoadFromFile(string FileName) { return 0; }

        public int SelectedDocument() { return 0; }

        public int SelectDocument(int DocumentID) { return 0; }

        public int MergeDocument(int DocumentID) { return 0; }

        public int SaveToFile(string FileName) { return 0; }

        public int RemoveDocument(int DocumentID) { return 0; }

        public int Permissions(int CanPrint, int CanCopy, int CanChange, int CanAnnotate, int CanFillIn, int CanExtract, int CanAssemble, int CanPrintFull) { return 0; }

        public int EncryptFile(string InputFileName, string OutputFileName, string Owner, string User, int Strength, int Permissions) { return 0; }
    }
}
