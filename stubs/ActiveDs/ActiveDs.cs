// Stands in for the Active Directory Service interfaces (ActiveDs) through which the options
// window shares the install folder: the lanmanserver file service and a file share. They are
// bound by GetObject("WinNT://<machine>/lanmanserver"), which has no binding on this machine.
namespace ActiveDs
{
    public interface IADsFileService
    {
        object Create(string ClassName, string RelativeName);
    }

    public interface IADsFileShare
    {
        string Path { get; set; }
        void SetInfo();
    }
}
