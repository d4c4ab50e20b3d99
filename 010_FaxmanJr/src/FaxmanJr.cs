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
    ///The creatable fax control.
    ///</summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class FaxmanJrClass : FaxmanJr
    {
        public virtual extern short Port { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern FAX_DEV_CLASS Class { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern string FaxNumber { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern Resolution FaxResolution { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern string UserCompany { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern string FaxCompany { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern string FaxComments { [MethodImpl(MethodImplOptions.InternalCall)] set; }
        public virtual extern string FaxFiles { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void ImportFiles(string bsFaxFile, string bsFiles);

        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void SendFax();

        [method: MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern event _FaxManJrEvents_StatusEventHandler Status;

        [method: MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern event _FaxManJrEvents_CompletionStatusEventHandler CompletionStatus;
    }
}
