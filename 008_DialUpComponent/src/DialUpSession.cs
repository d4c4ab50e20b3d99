/*
 * The dial-up component's coclass interfaces, which callers hold: DialUpSession (the session's
 * calls) and DialUpConnection (the connection's calls and its progress events). Adding a handler
 * to the events of a component object goes to DDialUpConnectionEvents_EventProvider, which advises
 * a sink for it. DialUpConnectionName is one entry of a session's Connections list.
 */
namespace DialUpComponent {
using System;
using System.Runtime.InteropServices;

[ComImport]
[Guid("16CDC904-7A6D-46BB-ACB3-5656294F7116")]
[CoClass(typeof(DialUpSessionClass))]
public interface DialUpSession : IDialUpSession
{
};

[ComImport]
[Guid("16CDC903-7A6D-46BB-ACB3-5656294F7116")]
[CoClass(typeof(DialUpConnectionClass))]
public interface DialUpConnection : IDialUpConnection, DDialUpConnectionEvents_Event
{
};

/// <summary>
/// The name of one dial-up entry, as OpenConnection takes it.
/// </summary>
public interface DialUpConnectionName
{
  string Name { get; }
};

/// <summary>
/// The events of DDialUpConnectionEvents as .NET events; on a component object the provider
/// below adds and removes them.
/// </summary>
[ComEventInterface(typeof(DDialUpConnectionEvents), typeof(DDialUpConnectionEvents_EventProvider))]
[ComVisible(false)]
[TypeLibType(TypeLibTypeFlags.FHidden)]
public interface DDialUpConnectionEvents_Event
{
  event DDialUpConnectionEvents_InitialisingEventHandler Initialising;
  event DDialUpConnectionEvents_DialingEventHandler Dialing;
  event DDialUpConnectionEvents_AuthenticatingEventHandler Authenticating;
  event DDialUpConnectionEvents_ConnectedEventHandler Connected;
  event DDialUpConnectionEvents_DisconnectedEventHandler Disconnected;
  event DDialUpConnectionEvents_ErrorEventHandler Error;
};

sealed partial class DDialUpConnectionEvents_EventProvider
{
  event DDialUpConnectionEvents_InitialisingEventHandler DDialUpConnectionEvents_Event.Initialising
  { add { add_Initialising(value); } remove { remove_Initialising(value); } }
  event DDialUpConnectionEvents_DialingEventHandler DDialUpConnectionEvents_Event.Dialing
  { add { add_Dialing(value); } remove { remove_Dialing(value); } }
  event DDialUpConnectionEvents_AuthenticatingEventHandler DDialUpConnectionEvents_Event.Authenticating
  { add { add_Authenticating(value); } remove { remove_Authenticating(value); } }
  event DDialUpConnectionEvents_ConnectedEventHandler DDialUpConnectionEvents_Event.Connected
  { add { add_Connected(value); } remove { remove_Connected(value); } }
  event DDialUpConnectionEvents_DisconnectedEventHandler DDialUpConnectionEvents_Event.Disconnected
  { add { add_Disconnected(value); } remove { remove_Disconnected(value); } }
  event DDialUpConnectionEvents_ErrorEventHandler DDialUpConnectionEvents_Event.Error
  { add { add_Error(value); } remove { remove_Error(value); } }
};
}
