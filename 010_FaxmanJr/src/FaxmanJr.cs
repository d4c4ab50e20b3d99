/*
 * The fax component as the program holds it: FaxmanJr sends one fax (port, device class, number,
 * resolution, cover texts, the fax file made by ImportFiles) and raises Status and
 * CompletionStatus with a FaxStatusObj. DeviceDesc is one fax device that a search found: its port
 * and the fax classes it supports. The component's own GUIDs are not known here, so these are
 * declared as plain .NET types.
 */
namespace FaxmanJr
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;


    /// <summary>
    ///The fax device classes (Class 1, Class 2, Class 2.0); each value is the class number the
    ///program stores ("1", "2", "20").
    ///</summary>
    public enum FAX_DEV_CLASS
    {
        CD_1 = 1,
        CD_2 = 2,
        CD_2_0 = 20,
    }

    /// <summary>
    ///The fax resolution; fine is 196 lines per inch.
    ///</summary>
    public enum Resolution
    {
        FMR_FINE = 1,
    }

    /// <summary>
    ///The state of a call, passed with each event. An ErrorCode above 0 is a failure told by
    ///ErrorDesc.
    ///</summary>
    public interface FaxStatusObj
    {
        int ErrorCode { get; }
        string ErrorDesc { get; }
        string CurrentStatusDesc { get; }
    }

    /// <summary>
    ///One fax device found on the machine.
    ///</summary>
    public interface DeviceDesc
    {
        short Port { get; }
        bool bClass1 { get; }
        bool bClass2 { get; }
        bool bClass20 { get; }
    }

    /// <summary>
    ///The events of _FaxManJrEvents that the program handles.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _FaxManJrEvents_Event
    {
        event _FaxManJrEvents_StatusEventHandler Status;
        event _FaxManJrEvents_CompletionStatusEventHandler CompletionStatus;
    }

    /// <summary>
    ///The fax control: set the call's properties, make the fax file with ImportFiles, name it in
    ///FaxFiles, then SendFax; CompletionStatus ends the call.
    ///</summary>
    public interface FaxmanJr : _FaxManJrEvents_Event
    {
        short Port { set; }
        FAX_DEV_CLASS Class { set; }
        string FaxNumber { set; }
        Resolution FaxResolution { set; }
        string UserCompany { set; }
        string FaxCompany { set; }
        string FaxComments { set; }
        string FaxFiles { set; }

        /// <summary>
        ///Writes the files named in bsFiles (one name, or quoted names joined by "+") into the
        ///fax file bsFaxFile.
        ///</summary>
        void ImportFiles(string bsFaxFile, string bsFiles);

        void SendFax();
    }

    /// <summary>
    ///The creatable fax control. On this machine there is no fax modem: the fax goes to a file,
    ///"Fax &lt;number&gt; &lt;time&gt;.fax" beside the fax file, holding the call's details and then the fax
    ///file's data.
    ///</summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class FaxmanJrClass : FaxmanJr
    {
        public virtual short Port { get; set; }
        public virtual FAX_DEV_CLASS Class { get; set; } = FAX_DEV_CLASS.CD_1;
        public virtual string FaxNumber { get; set; } = "";
        public virtual Resolution FaxResolution { get; set; }
        public virtual string UserCompany { get; set; } = "";
        public virtual string FaxCompany { get; set; } = "";
        public virtual string FaxComments { get; set; } = "";
        public virtual string FaxFiles { get; set; } = "";

        public virtual void ImportFiles(string bsFaxFile, string bsFiles)
        {
            System.Text.RegularExpressions.MatchCollection quoted = System.Text.RegularExpressions.Regex.Matches(bsFiles, "\"([^\"]*)\"");
            using (var fax = new System.IO.FileStream(bsFaxFile, System.IO.FileMode.Create))
            {
                if (quoted.Count == 0) Import(fax, bsFiles);
                foreach (System.Text.RegularExpressions.Match m in quoted) Import(fax, m.Groups[1].Value);
            }
        }

        private static void Import(System.IO.Stream fax, string file)
        {
            using (var input = System.IO.File.OpenRead(file)) input.CopyTo(fax);
        }

        public virtual void SendFax()
        {
            if (Status != null) Status(new FaxStatus(0, "", "Sending fax to " + FaxNumber));
            FaxStatus result;
            if (string.IsNullOrEmpty(FaxFiles) || !System.IO.File.Exists(FaxFiles))
                result = new FaxStatus((int)__MIDL___MIDL_itf_newjr_0000_0001.FAXJR_ERR_NO_FILELIST, "No fax file to send", "Failed");
            else if (string.IsNullOrEmpty(FaxNumber))
                result = new FaxStatus((int)_GENERIC_FAX_ERROR.GEN_FAXERR_DIAL, "No fax number to dial", "Failed");
            else
            {
                string name = "Fax " + string.Join("_", FaxNumber.Split(System.IO.Path.GetInvalidFileNameChars())) + " " + System.DateTime.Now.ToString("yyyyMMddHHmmssfff") + ".fax";
                string sent = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(FaxFiles)), name);
                using (var output = new System.IO.FileStream(sent, System.IO.FileMode.Create))
                {
                    byte[] head = System.Text.Encoding.UTF8.GetBytes("To: " + FaxCompany + " <" + FaxNumber + ">\r\nFrom: " + UserCompany +
                        "\r\nComments: " + FaxComments + "\r\nPort: " + Port + ", Class: " + Class + ", Resolution: " + FaxResolution + "\r\n\r\n");
                    output.Write(head, 0, head.Length);
                    Import(output, FaxFiles);
                }
                result = new FaxStatus(0, "", "Fax sent");
            }
            if (CompletionStatus != null) CompletionStatus(result);
        }

        public virtual event _FaxManJrEvents_StatusEventHandler Status;

        public virtual event _FaxManJrEvents_CompletionStatusEventHandler CompletionStatus;

        private sealed class FaxStatus : FaxStatusObj
        {
            internal FaxStatus(int code, string desc, string status) { ErrorCode = code; ErrorDesc = desc; CurrentStatusDesc = status; }
            public int ErrorCode { get; private set; }
            public string ErrorDesc { get; private set; }
            public string CurrentStatusDesc { get; private set; }
        }
    }
}
