/*
 * Declares, for COM interop, the callbacks a fax-modem component raises during a call, the managed
 * delegates matching them, and the numeric codes it reports. The component reaches the event
 * interface only through IDispatch, so each callback is chosen by its DispId (1 to 9); changing a
 * DispId would send events to the wrong method. Every callback except Message and Ring passes one
 * FaxStatusObj. Message passes a BSTR text and a short flag, while Ring has an out short through
 * which the handler hands an action value back to the component. Each delegate copies one
 * interface method's signature so managed code can subscribe to that event. It is hidden from COM
 * through ComVisible(false). The event-kind numbers do not line up with the DispIds
 * (EVENT_COMPLETE is 6 while CompletionStatus is DispId 7; EVENT_TIMEOUT has no callback and Ring
 * has no kind), so never convert one into the other by value.
 */
namespace FaxmanJr
{
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    ///The _FaxManJrEvents interface.
    ///</summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("FAE5F620-4CA5-11D1-BA12-00002149093D")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    public interface _FaxManJrEvents
    {
        
        /// <summary>
        ///The _FaxManJrEvents.Status method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] FaxStatusObj* pStatObj
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Status([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
        
        /// <summary>
        ///The _FaxManJrEvents.Message method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] BSTR bsMsg
        ///	[in] short bNewLine
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Message([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bsMsg, [System.Runtime.InteropServices.InAttribute()] short bNewLine);
        
        /// <summary>
        ///The _FaxManJrEvents.NegotiatedParms method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] FaxStatusObj* pStatObj
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void NegotiatedParms([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
        
        /// <summary>
        ///The _FaxManJrEvents.Pages method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] FaxStatusObj* pStatObj
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Pages([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
        
        /// <summary>
        ///The _FaxManJrEvents.StartTime method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] FaxStatusObj* pStatObj
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void StartTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
        
        /// <summary>
        ///The _FaxManJrEvents.EndTime method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] FaxStatusObj* pStatObj
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void EndTime([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
        
        /// <summary>
        ///The _FaxManJrEvents.CompletionStatus method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] FaxStatusObj* pStatObj
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CompletionStatus([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
        
        /// <summary>
        ///The _FaxManJrEvents.Ring method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[out] short* pnAction
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Ring(out short pnAction);
        
        /// <summary>
        ///The _FaxManJrEvents.ReceiveFileName method.
        ///</summary>
        /// <remarks>
        ///parameters: 
        ///	[in] FaxStatusObj* pStatObj
        ///</remarks>
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReceiveFileName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    }
    
    /// <summary>
    ///The _FaxManJrEvents_CompletionStatusEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_CompletionStatusEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    
    /// <summary>
    ///The _FaxManJrEvents_EndTimeEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_EndTimeEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    
    /// <summary>
    ///The _FaxManJrEvents_MessageEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_MessageEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string bsMsg, [System.Runtime.InteropServices.InAttribute()] short bNewLine);
    
    /// <summary>
    ///The _FaxManJrEvents_NegotiatedParmsEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_NegotiatedParmsEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    
    /// <summary>
    ///The _FaxManJrEvents_PagesEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_PagesEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    
    /// <summary>
    ///The _FaxManJrEvents_ReceiveFileNameEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_ReceiveFileNameEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    
    /// <summary>
    ///The _FaxManJrEvents_RingEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_RingEventHandler(out short pnAction);
    
    /// <summary>
    ///The _FaxManJrEvents_StartTimeEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_StartTimeEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    
    /// <summary>
    ///The _FaxManJrEvents_StatusEventHandler EventHandler.
    ///</summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _FaxManJrEvents_StatusEventHandler([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] FaxStatusObj pStatObj);
    
    /// <summary>
    ///The _GENERIC_FAX_ERROR enumeration.
    ///</summary>
    public enum _GENERIC_FAX_ERROR
    {
        
        /// <summary>
        ///No error.
        ///</summary>
        GEN_FAXERR_OK = 2000,
        
        /// <summary>
        ///Error initializing device.
        ///</summary>
        GEN_FAXERR_INIT = 2001,
        
        /// <summary>
        ///Error dialing.
        ///</summary>
        GEN_FAXERR_DIAL = 2002,
        
        /// <summary>
        ///Error with connection.
        ///</summary>
        GEN_FAXERR_CONNECT = 2003,
        
        /// <summary>
        ///Error in phase B.
        ///</summary>
        GEN_FAXERR_PHASE_B = 2004,
        
        /// <summary>
        ///Busy tone detected.
        ///</summary>
        GEN_FAXERR_BUSY = 2005,
        
        /// <summary>
        ///No dial tone detected.
        ///</summary>
        GEN_FAXERR_NODIALTONE = 2006,
        
        /// <summary>
        ///No connection established.
        ///</summary>
        GEN_FAXERR_NOCONNECT = 2007,
        
        /// <summary>
        ///User cancelled call.
        ///</summary>
        GEN_FAXERR_CANCEL = 2008,
        
        /// <summary>
        ///Generic error.
        ///</summary>
        GEN_FAXERR_ERROR = 2009,
        
        /// <summary>
        ///Cannot open file.
        ///</summary>
        GEN_FAXERR_FILE = 2010,
        
        /// <summary>
        ///Error in phase C.
        ///</summary>
        GEN_FAXERR_PHASE_C = 2011,
        
        /// <summary>
        ///Error in phase D.
        ///</summary>
        GEN_FAXERR_PHASE_D = 2012,
        
        /// <summary>
        ///Cannot train.
        ///</summary>
        GEN_FAXERR_NOTRAIN = 2013,
        
        /// <summary>
        ///Error initializing port.
        ///</summary>
        GEN_FAXERR_PORTINIT = 2014,
        
        /// <summary>
        ///Thread was killed.
        ///</summary>
        GEN_FAXERR_KILLED = 2015,
        
        /// <summary>
        /// The generic error codes fall into two runs: 2000 to 2015 above and 3000 to 3004 starting
        /// here, with nothing in between. Casting an integer from the component to this enum maps
        /// purely by value, so every member must keep the exact number the component reports.
        /// Renumbering one, or filling the gap, would make an incoming code map to a different
        /// name. An unlisted integer such as 2500 still casts without error but matches no named
        /// member.
        /// </summary>
        GEN_FAXERR_NO_DEL = 3000,
        
        /// <summary>
        /// Each member here needs its own value: two members sharing a number would make a cast
        /// from that code show whichever name the runtime picks, and switch statements would no
        /// longer tell them apart.
        /// </summary>
        GEN_FAXERR_NO_DIL = 3001,
        
        /// <summary>
        ///File is in wrong format.
        ///</summary>
        GEN_FAXERR_BAD_FORMAT = 3002,
        
        /// <summary>
        ///Read error.
        ///</summary>
        GEN_FAXERR_READ_ERR = 3003,
        
        /// <summary>
        ///Write error.
        ///</summary>
        GEN_FAXERR_WRITE_ERR = 3004,
    }
    
    /// <summary>
    ///The __MIDL___MIDL_itf_newjr_0000_0001 enumeration.
    ///</summary>
    public enum __MIDL___MIDL_itf_newjr_0000_0001
    {
        
        /// <summary>
        ///No file list exists.
        ///</summary>
        FAXJR_ERR_NO_FILELIST = 32000,
        
        /// <summary>
        ///No fax port found.
        ///</summary>
        FAXJR_ERR_PORT = 32001,
        
        /// <summary>
        ///Invalid fax class selected.
        ///</summary>
        FAXJR_ERR_CLASS = 32002,
        
        /// <summary>
        ///Port is busy.
        ///</summary>
        FAXJR_ERR_PORT_IN_USE = 32003,
        
        /// <summary>
        ///No fax device initialized.
        ///</summary>
        FAXJR_ERR_NO_FAXDEVICE = 32004,
        
        /// <summary>
        ///No detect object.
        ///</summary>
        FAXJR_ERR_NO_DETECT_OBJECT = 32005,
        
        /// <summary>
        ///Ring count is invalid.
        ///</summary>
        FAXJR_ERR_BAD_RINGCOUNT = 32006,
        
        /// <summary>
        ///Cannot create thread.
        ///</summary>
        FAXJR_ERR_NO_THREAD = 32007,
    }
    
    /// <summary>
    ///The __MIDL___MIDL_itf_newjr_0000_0002 enumeration.
    ///</summary>
    public enum __MIDL___MIDL_itf_newjr_0000_0002
    {
        
        /// <summary>
        ///Status event.
        ///</summary>
        EVENT_STATUS = 1,
        
        /// <summary>
        ///Negotiation event.
        ///</summary>
        EVENT_NEGOTIATION = 2,
        
        /// <summary>
        ///Page status event.
        ///</summary>
        EVENT_PAGES = 3,
        
        /// <summary>
        ///Start time event.
        ///</summary>
        EVENT_STARTTIME = 4,
        
        /// <summary>
        ///End time event.
        ///</summary>
        EVENT_ENDTIME = 5,
        
        /// <summary>
        ///Complete status event.
        ///</summary>
        EVENT_COMPLETE = 6,
        
        /// <summary>
        ///Receive file name event.
        ///</summary>
        EVENT_RECEIVE_FILENAME = 7,
        
        /// <summary>
        ///Timeout event.
        ///</summary>
        EVENT_TIMEOUT = 8,
    }
}
