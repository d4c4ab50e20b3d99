/*
 * Exposes the COM dial-up component's session and connection objects to managed code, and turns
 * its dispatch events into .NET delegate calls. A session creates, opens or removes named
 * connections, and returns each one as a connection object that can save, dial and hang up. The
 * first subscription finds the component's event connection point. From then on, every handler
 * added gets its own sink helper, advised separately, which holds just that handler. When the
 * component fires an event, each sink forwards it to its delegate if one is set. Removing the last
 * handler unadvises and releases the connection point, so a later add looks it up again.
 */
namespace DialUpComponent {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Reflection;
using System.Net.NetworkInformation;

/// <summary>
/// Receives the component's outgoing dispatch calls. The provider's add methods set only one
/// delegate field per sink, so the other five event methods do nothing for that sink.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]
public sealed class DDialUpConnectionEvents_SinkHelper : DDialUpConnectionEvents  
{
  public DDialUpConnectionEvents_ErrorEventHandler m_ErrorDelegate;
  public DDialUpConnectionEvents_DisconnectedEventHandler m_DisconnectedDelegate;
  public DDialUpConnectionEvents_ConnectedEventHandler m_ConnectedDelegate;
  public DDialUpConnectionEvents_AuthenticatingEventHandler m_AuthenticatingDelegate;
  public DDialUpConnectionEvents_DialingEventHandler m_DialingDelegate;
  public DDialUpConnectionEvents_InitialisingEventHandler m_InitialisingDelegate;

  /// <summary>
  /// Cookie that Advise returned for this sink. The remove methods pass it to Unadvise to detach
  /// exactly this sink, and it stays zero until Advise succeeds.
  /// </summary>
  public int m_dwCookie;

  /// <summary>
  /// Passes the component's error code and description through unchanged; if this sink has no error
  /// delegate, the call is dropped.
  /// </summary>
  public void Error(int code, string description)
  {
    if (m_ErrorDelegate != null)
      m_ErrorDelegate(code, description);  
  }

  public void Disconnected()
  {
    if (m_DisconnectedDelegate != null)
      m_DisconnectedDelegate();  
  }

  public void Connected()
  {
    if (m_ConnectedDelegate != null)
      m_ConnectedDelegate();  
  }

  public void Authenticating()
  {
    if (m_AuthenticatingDelegate != null)
      m_AuthenticatingDelegate();  
  }

  public void Dialing()
  {
    if (m_DialingDelegate != null)
      m_DialingDelegate();  
  }

  public void Initialising()
  {
    if (m_InitialisingDelegate != null)
      m_InitialisingDelegate();  
  }

  /// <summary>
  /// Internal, so only code in this assembly, such as the provider's add methods, can create sinks.
  /// </summary>
  internal DDialUpConnectionEvents_SinkHelper()
  {
    m_dwCookie = 0;
    m_ErrorDelegate = null;
    m_DisconnectedDelegate = null;
    m_ConnectedDelegate = null;
    m_AuthenticatingDelegate = null;
    m_DialingDelegate = null;
    m_InitialisingDelegate = null;
  }
};

/// <summary>
/// Implements event add and remove for a connection object by managing sink helpers against the
/// component's connection point. State is set up on the first add and torn down when the last sink
/// is removed. Every add and remove locks the provider, so the list and the connection point change
/// together.
/// </summary>
sealed partial class DDialUpConnectionEvents_EventProvider : DDialUpConnectionEvents_Event, IDisposable
{
  /// <summary>
  /// Cast from the object passed to the constructor; Init asks it for the event connection point.
  /// </summary>
  UCOMIConnectionPointContainer m_ConnectionPointContainer;
  /// <summary>
  /// Every currently advised sink, in the order added; null before the first add and after the last
  /// remove.
  /// </summary>
  System.Collections.ArrayList m_aEventSinkHelpers;
  UCOMIConnectionPoint m_ConnectionPoint;

  /// <summary>
  /// Called by every add method while no connection point is held. It fetches the point for the
  /// event IID and starts an empty sink list.
  /// </summary>
  void Init()
  {
    UCOMIConnectionPoint tmpConnectionPoint;
    // This IID tells FindConnectionPoint which outgoing interface the advised sinks must
    // implement.
    Guid tmpIID = new Guid(new byte[] {
      2, 201, 205, 22, 109, 122, 187, 70, 172, 179, 86, 86, 41, 79, 113, 22 });
    m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
    m_ConnectionPoint = tmpConnectionPoint;
    m_aEventSinkHelpers = new System.Collections.ArrayList();
  }

  /// <summary>
  /// Each call advises a new sink, so adding the same handler twice gives two sinks and two calls
  /// per error. If Advise throws, the sink never reaches the list.
  /// </summary>
  public void add_Error(DDialUpConnectionEvents_ErrorEventHandler handler)
  {
    lock (this)
    {
      if (null == m_ConnectionPoint)
        Init();
      DDialUpConnectionEvents_SinkHelper tmpSinkHelper = new DDialUpConnectionEvents_SinkHelper();
      int dwCookie;
      // After Advise, the component calls this sink's dispatch methods, and the cookie identifies
      // this link for a later Unadvise.
      m_ConnectionPoint.Advise(tmpSinkHelper, out dwCookie);
      tmpSinkHelper.m_dwCookie = dwCookie;
      tmpSinkHelper.m_ErrorDelegate = handler;
      m_aEventSinkHelpers.Add(tmpSinkHelper);
    }
  }

  /// <summary>
  /// Scans from the front and detaches only the first sink whose error delegate equals the handler,
  /// so a handler added twice needs two removes. A handler that matches no sink changes nothing.
  /// </summary>
  public void remove_Error(DDialUpConnectionEvents_ErrorEventHandler handler)
  {
    lock (this)
    {
      // count is read before RemoveAt, so count == 1 below means the list is now empty. With sinks
      // A and B, removing A sees count 2 and keeps the point; then removing B sees count 1 and
      // releases it.
      int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
      for (int index = 0; index < count; index++)
      {
        DDialUpConnectionEvents_SinkHelper tmpSinkHelper = (DDialUpConnectionEvents_SinkHelper)m_aEventSinkHelpers[index];
        if (tmpSinkHelper.m_ErrorDelegate != null && tmpSinkHelper.m_ErrorDelegate.Equals(handler))
        {
          // The break right after this removal ends the loop, so indices shifted by RemoveAt are
          // never read.
          m_aEventSinkHelpers.RemoveAt(index);
          m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
          if (count == 1)
          {
            // Releasing and nulling the connection point makes the next add call Init, which
            // rebuilds both the point and the list.
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
            m_aEventSinkHelpers = null;
          }
          break;
        }
      }
    }
  }

  /// <summary>
  /// Same advise-then-store sequence as add_Error, but the handler goes into the sink's
  /// disconnected delegate.
  /// </summary>
  public void add_Disconnected(DDialUpConnectionEvents_DisconnectedEventHandler handler)
  {
    lock (this)
    {
      if (null == m_ConnectionPoint)
        Init();
      DDialUpConnectionEvents_SinkHelper tmpSinkHelper = new DDialUpConnectionEvents_SinkHelper();
      int dwCookie;
      m_ConnectionPoint.Advise(tmpSinkHelper, out dwCookie);
      tmpSinkHelper.m_dwCookie = dwCookie;
      tmpSinkHelper.m_DisconnectedDelegate = handler;
      m_aEventSinkHelpers.Add(tmpSinkHelper);
    }
  }

  /// <summary>
  /// Matches only on the disconnected delegate, so a sink advised for another event is never
  /// removed here, even if it wraps the same method.
  /// </summary>
  public void remove_Disconnected(DDialUpConnectionEvents_DisconnectedEventHandler handler)
  {
    lock (this)
    {
      int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
      for (int index = 0; index < count; index++)
      {
        DDialUpConnectionEvents_SinkHelper tmpSinkHelper = (DDialUpConnectionEvents_SinkHelper)m_aEventSinkHelpers[index];
        if (tmpSinkHelper.m_DisconnectedDelegate != null && tmpSinkHelper.m_DisconnectedDelegate.Equals(handler))
        {
          m_aEventSinkHelpers.RemoveAt(index);
          m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
          if (count == 1)
          {
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
            m_aEventSinkHelpers = null;
          }
          break;
        }
      }
    }
  }

  /// <summary>
  /// Advises a new sink holding the handler as its connected delegate; each call adds one more
  /// sink.
  /// </summary>
  public void add_Connected(DDialUpConnectionEvents_ConnectedEventHandler handler)
  {
    lock (this)
    {
      if (null == m_ConnectionPoint)
        Init();
      DDialUpConnectionEvents_SinkHelper tmpSinkHelper = new DDialUpConnectionEvents_SinkHelper();
      int dwCookie;
      m_ConnectionPoint.Advise(tmpSinkHelper, out dwCookie);
      tmpSinkHelper.m_dwCookie = dwCookie;
      tmpSinkHelper.m_ConnectedDelegate = handler;
      m_aEventSinkHelpers.Add(tmpSinkHelper);
    }
  }

  /// <summary>
  /// Detaches the first sink whose connected delegate equals the handler, and releases the point
  /// when it was the last sink.
  /// </summary>
  public void remove_Connected(DDialUpConnectionEvents_ConnectedEventHandler handler)
  {
    lock (this)
    {
      int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
      for (int index = 0; index < count; index++)
      {
        DDialUpConnectionEvents_SinkHelper tmpSinkHelper = (DDialUpConnectionEvents_SinkHelper)m_aEventSinkHelpers[index];
        if (tmpSinkHelper.m_ConnectedDelegate != null && tmpSinkHelper.m_ConnectedDelegate.Equals(handler))
        {
          m_aEventSinkHelpers.RemoveAt(index);
          m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
          if (count == 1)
          {
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
            m_aEventSinkHelpers = null;
          }
          break;
        }
      }
    }
  }

  /// <summary>
  /// Advises a new sink for the authenticating event, calling Init first if there is no connection
  /// point.
  /// </summary>
  public void add_Authenticating(DDialUpConnectionEvents_AuthenticatingEventHandler handler)
  {
    lock (this)
    {
      if (null == m_ConnectionPoint)
        Init();
      DDialUpConnectionEvents_SinkHelper tmpSinkHelper = new DDialUpConnectionEvents_SinkHelper();
      int dwCookie;
      m_ConnectionPoint.Advise(tmpSinkHelper, out dwCookie);
      tmpSinkHelper.m_dwCookie = dwCookie;
      tmpSinkHelper.m_AuthenticatingDelegate = handler;
      m_aEventSinkHelpers.Add(tmpSinkHelper);
    }
  }

  /// <summary>
  /// Same count-before-removal rule as remove_Error: only a list that held one sink triggers the
  /// release.
  /// </summary>
  public void remove_Authenticating(DDialUpConnectionEvents_AuthenticatingEventHandler handler)
  {
    lock (this)
    {
      int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
      for (int index = 0; index < count; index++)
      {
        DDialUpConnectionEvents_SinkHelper tmpSinkHelper = (DDialUpConnectionEvents_SinkHelper)m_aEventSinkHelpers[index];
        if (tmpSinkHelper.m_AuthenticatingDelegate != null && tmpSinkHelper.m_AuthenticatingDelegate.Equals(handler))
        {
          m_aEventSinkHelpers.RemoveAt(index);
          m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
          if (count == 1)
          {
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
            m_aEventSinkHelpers = null;
          }
          break;
        }
      }
    }
  }

  /// <summary>
  /// Advises a new sink whose only delegate is the dialing handler.
  /// </summary>
  public void add_Dialing(DDialUpConnectionEvents_DialingEventHandler handler)
  {
    lock (this)
    {
      if (null == m_ConnectionPoint)
        Init();
      DDialUpConnectionEvents_SinkHelper tmpSinkHelper = new DDialUpConnectionEvents_SinkHelper();
      int dwCookie;
      m_ConnectionPoint.Advise(tmpSinkHelper, out dwCookie);
      tmpSinkHelper.m_dwCookie = dwCookie;
      tmpSinkHelper.m_DialingDelegate = handler;
      m_aEventSinkHelpers.Add(tmpSinkHelper);
    }
  }

  /// <summary>
  /// Removes one dialing sink per call, then unadvises it using the cookie stored at add time.
  /// </summary>
  public void remove_Dialing(DDialUpConnectionEvents_DialingEventHandler handler)
  {
    lock (this)
    {
      int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
      for (int index = 0; index < count; index++)
      {
        DDialUpConnectionEvents_SinkHelper tmpSinkHelper = (DDialUpConnectionEvents_SinkHelper)m_aEventSinkHelpers[index];
        if (tmpSinkHelper.m_DialingDelegate != null && tmpSinkHelper.m_DialingDelegate.Equals(handler))
        {
          m_aEventSinkHelpers.RemoveAt(index);
          m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
          if (count == 1)
          {
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
            m_aEventSinkHelpers = null;
          }
          break;
        }
      }
    }
  }

  /// <summary>
  /// Advises a new sink whose only delegate is the initialising handler.
  /// </summary>
  public void add_Initialising(DDialUpConnectionEvents_InitialisingEventHandler handler)
  {
    lock (this)
    {
      if (null == m_ConnectionPoint)
        Init();
      DDialUpConnectionEvents_SinkHelper tmpSinkHelper = new DDialUpConnectionEvents_SinkHelper();
      int dwCookie;
      m_ConnectionPoint.Advise(tmpSinkHelper, out dwCookie);
      tmpSinkHelper.m_dwCookie = dwCookie;
      tmpSinkHelper.m_InitialisingDelegate = handler;
      m_aEventSinkHelpers.Add(tmpSinkHelper);
    }
  }

  /// <summary>
  /// Removes the first matching initialising sink; later duplicates stay advised.
  /// </summary>
  public void remove_Initialising(DDialUpConnectionEvents_InitialisingEventHandler handler)
  {
    lock (this)
    {
      int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
      for (int index = 0; index < count; index++)
      {
        DDialUpConnectionEvents_SinkHelper tmpSinkHelper = (DDialUpConnectionEvents_SinkHelper)m_aEventSinkHelpers[index];
        if (tmpSinkHelper.m_InitialisingDelegate != null && tmpSinkHelper.m_InitialisingDelegate.Equals(handler))
        {
          m_aEventSinkHelpers.RemoveAt(index);
          m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
          if (count == 1)
          {
            Marshal.ReleaseComObject(m_ConnectionPoint);
            m_ConnectionPoint = null;
            m_aEventSinkHelpers = null;
          }
          break;
        }
      }
    }
  }

  /// <summary>
  /// Only stores the container, and no COM call happens until a handler is added. The cast throws
  /// InvalidCastException if the object is not a connection point container.
  /// </summary>
  public DDialUpConnectionEvents_EventProvider(Object ConnectionPointContainer)
  {
    m_ConnectionPointContainer = (UCOMIConnectionPointContainer)ConnectionPointContainer;
  }

  public void Dispose()
  {
    GC.SuppressFinalize(this);
  }
};

/// <summary>
/// Dispatch-only event interface that the component calls; incoming calls are matched to these
/// methods by DispId.
/// </summary>
[ComImport]
[Guid("16CDC902-7A6D-46BB-ACB3-5656294F7116")]
[TypeLibType(TypeLibTypeFlags.FDispatchable)]
[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
public interface DDialUpConnectionEvents
{
  [DispId(1)]
  [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  void Initialising();

  [DispId(2)]
  [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  void Dialing();

  [DispId(3)]
  [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  void Authenticating();

  [DispId(4)]
  [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  void Connected();

  [DispId(5)]
  [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  void Disconnected();

  /// <summary>
  /// The only event with arguments: an integer code and a BSTR description marshalled to a string.
  /// </summary>
  [DispId(6)]
  [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
  void Error([In] int Code, [In][MarshalAs(UnmanagedType.BStr)] string Description);
};

/// <summary>
/// One parameterless delegate per progress event, hidden from COM and the type library; the error
/// delegate below mirrors Error's parameters.
/// </summary>
[ComVisible(false)]
public delegate void DDialUpConnectionEvents_InitialisingEventHandler();

[ComVisible(false)]
public delegate void DDialUpConnectionEvents_DialingEventHandler();

[ComVisible(false)]
public delegate void DDialUpConnectionEvents_AuthenticatingEventHandler();

[ComVisible(false)]
public delegate void DDialUpConnectionEvents_ConnectedEventHandler();

[ComVisible(false)]
public delegate void DDialUpConnectionEvents_DisconnectedEventHandler();

[ComVisible(false)]
public delegate void DDialUpConnectionEvents_ErrorEventHandler([In] int Code, [In][MarshalAs(UnmanagedType.BStr)] string Description);

/// <summary>
/// Creatable connection coclass. Name is its default member, and DDialUpConnectionEvents is the
/// interface it raises events through. Made here as a plain class (no COM component on this
/// machine): the connection is one of the machine's network interfaces.
/// </summary>
[DefaultMember("Name")]
[ComSourceInterfaces("DialUpComponent.DDialUpConnectionEvents\0\0")]
[ClassInterface(ClassInterfaceType.None)]
[Guid("16CDC803-7A6D-46BB-ACB3-5656294F7116")]
[TypeLibType(TypeLibTypeFlags.FCanCreate)]
public class DialUpConnectionClass : IDialUpConnection, DialUpConnection, DDialUpConnectionEvents_Event
{
  // On this machine a connection is one of its network interfaces, already joined to its network.
  private readonly NetworkInterface nic;

  internal DialUpConnectionClass(NetworkInterface nic) { this.nic = nic; }

  /// <summary>
  /// Save, Dial and HangUp carry the same DispIds as in IDialUpConnection, so calls through the
  /// class and through the interface reach the same component members.
  /// </summary>
  [DispId(1610743831)]
  public virtual void Save() { }

  [DispId(1610743832)]
  public virtual void Dial()
  {
    if (Initialising != null) Initialising();
    if (Dialing != null) Dialing();
    if (nic.OperationalStatus == OperationalStatus.Down)
    {
      if (Error != null) Error(668, "The connection " + nic.Name + " is down.");
      if (Disconnected != null) Disconnected();
      return;
    }
    if (Authenticating != null) Authenticating();
    if (Connected != null) Connected();
  }

  [DispId(1610743833)]
  public virtual void HangUp()
  {
    if (Disconnected != null) Disconnected();
  }

  public virtual string PhoneNumber { get { return ""; } }

  public virtual string IPAddress
  {
    get
    {
      foreach (UnicastIPAddressInformation address in nic.GetIPProperties().UnicastAddresses)
        if (address.Address.AddressFamily == System.Net.Sockets.AddressFamily.InterNetwork) return address.Address.ToString();
      return "";
    }
  }

  public virtual event DDialUpConnectionEvents_InitialisingEventHandler Initialising;
  public virtual event DDialUpConnectionEvents_DialingEventHandler Dialing;
  public virtual event DDialUpConnectionEvents_AuthenticatingEventHandler Authenticating;
  public virtual event DDialUpConnectionEvents_ConnectedEventHandler Connected;
  public virtual event DDialUpConnectionEvents_DisconnectedEventHandler Disconnected;
  public virtual event DDialUpConnectionEvents_ErrorEventHandler Error;
};

/// <summary>
/// Creatable session coclass with no event source of its own; progress events come from the
/// connection objects it returns. Made here as a plain class: its entries are the machine's
/// network interfaces.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]
[Guid("16CDC804-7A6D-46BB-ACB3-5656294F7116")]
[TypeLibType(TypeLibTypeFlags.FCanCreate)]
public class DialUpSessionClass : IDialUpSession, DialUpSession  
{
  /// <summary>
  /// Returns a connection for a new entry with the given name, marshalled back as an interface
  /// pointer.
  /// </summary>
  [return: MarshalAs(UnmanagedType.Interface)]
  [DispId(1610743812)]
  public virtual DialUpConnection CreateConnection([In][MarshalAs(UnmanagedType.BStr)] string Name)
  {
    throw new NotSupportedException("No dial-up entry can be made on this machine.");
  }

  /// <summary>
  /// Returns a connection for an existing entry looked up by name.
  /// </summary>
  [return: MarshalAs(UnmanagedType.Interface)]
  [DispId(1610743813)]
  public virtual DialUpConnection OpenConnection([In][MarshalAs(UnmanagedType.BStr)] string Name)
  {
    foreach (NetworkInterface nic in NetworkInterface.GetAllNetworkInterfaces())
      if (string.Equals(nic.Name, Name, StringComparison.OrdinalIgnoreCase)) return new DialUpConnectionClass(nic);
    throw new ArgumentException("There is no connection named " + Name + ".");
  }

  /// <summary>
  /// Deletes the named entry by name alone, so no connection object is needed.
  /// </summary>
  [DispId(1610743814)]
  public virtual void RemoveConnection([In][MarshalAs(UnmanagedType.BStr)] string Name)
  {
    throw new NotSupportedException("No dial-up entry can be removed on this machine.");
  }

  [DispId(1610743815)]
  public virtual void About() { }

  public virtual string LicenseKey { set { } }

  /// <summary>
  /// The dial-up entries there are, each a DialUpConnectionName.
  /// </summary>
  public virtual System.Collections.IEnumerable Connections
  {
    get
    {
      var names = new System.Collections.ArrayList();
      foreach (NetworkInterface nic in NetworkInterface.GetAllNetworkInterfaces()) names.Add(new ConnectionName(nic.Name));
      return names;
    }
  }

  private sealed class ConnectionName : DialUpConnectionName
  {
    internal ConnectionName(string name) { Name = name; }
    public string Name { get; private set; }
  }
};

/// <summary>
/// Dual interface, so callers can bind through the vtable or by DispId; its DispIds match the
/// coclass members.
/// </summary>
[DefaultMember("Name")]
[Guid("16CDC903-7A6D-46BB-ACB3-5656294F7116")]
[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
[ComImport]
public interface IDialUpConnection
{
  [DispId(1610743831)]
  [MethodImplAttribute(MethodImplOptions.InternalCall)]
  void Save();

  [DispId(1610743832)]
  [MethodImplAttribute(MethodImplOptions.InternalCall)]
  void Dial();

  [DispId(1610743833)]
  [MethodImplAttribute(MethodImplOptions.InternalCall)]
  void HangUp();

  string PhoneNumber { [MethodImplAttribute(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)] get; }

  string IPAddress { [MethodImplAttribute(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.BStr)] get; }
};

/// <summary>
/// Dual interface for the session; its DispIds are the ones the session coclass declares.
/// </summary>
[TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FDual)]
[Guid("16CDC904-7A6D-46BB-ACB3-5656294F7116")]
[ComImport]
public interface IDialUpSession
{
  [DispId(1610743812)]
  [return: MarshalAs(UnmanagedType.Interface)]
  [MethodImplAttribute(MethodImplOptions.InternalCall)]
  DialUpConnection CreateConnection([In][MarshalAs(UnmanagedType.BStr)] string Name);

  [MethodImplAttribute(MethodImplOptions.InternalCall)]
  [return: MarshalAs(UnmanagedType.Interface)]
  [DispId(1610743813)]
  DialUpConnection OpenConnection([In][MarshalAs(UnmanagedType.BStr)] string Name);

  [DispId(1610743814)]
  [MethodImplAttribute(MethodImplOptions.InternalCall)]
  void RemoveConnection([In][MarshalAs(UnmanagedType.BStr)] string Name);

  [DispId(1610743815)]
  [MethodImplAttribute(MethodImplOptions.InternalCall)]
  void About();

  string LicenseKey { [MethodImplAttribute(MethodImplOptions.InternalCall)][param: In][param: MarshalAs(UnmanagedType.BStr)] set; }

  System.Collections.IEnumerable Connections { [MethodImplAttribute(MethodImplOptions.InternalCall)] get; }
};
}
