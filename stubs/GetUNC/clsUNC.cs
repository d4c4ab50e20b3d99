// Stands in for the GetUNC helper that turns a path on a mapped network drive into its UNC form.
// This machine maps no drive letters, so a path keeps the form it was given.
namespace GetUNC
{
    public class clsUNC
    {
        public string GetUncFullPathFromMappedDrive(string path)
        {
            return path;
        }
    }

    public class clsUNCClass : clsUNC { }
}
