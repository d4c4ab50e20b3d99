/*
 * The print component's coclass interface and its event interface. FmPrint is what a caller holds:
 * the IFmPrint calls plus the PrintStart and PrintComplete events. Adding a handler to the event
 * interface of a component object goes to IFmPrintEvents_EventProvider, which advises a sink for it.
 */
using System;
using System.Runtime.InteropServices;

namespace PRINTCTRLLib
{
	#region FmPrint coclass interface
	  [ComImport]
	  [Guid("E3BDB1C1-49AA-11D2-B96B-00A0243D54A2")]
	  [CoClass(typeof(FmPrintClass))]
	  public interface FmPrint : IFmPrint, IFmPrintEvents_Event
	  {
	  }
	#endregion

	#region IFmPrintEvents event interface
	  [ComEventInterface(typeof(IFmPrintEvents), typeof(IFmPrintEvents_EventProvider))]
	  [ComVisible(false)]
	  [TypeLibType(TypeLibTypeFlags.FHidden)]
	  public interface IFmPrintEvents_Event
	  {
	    event IFmPrintEvents_PrintStartEventHandler PrintStart;
	    event IFmPrintEvents_PrintCompleteEventHandler PrintComplete;
	  }

	  /// <summary>
	  /// The events of IFmPrintEvents_Event, each handed to the provider's add and remove methods.
	  /// </summary>
	  internal sealed partial class IFmPrintEvents_EventProvider
	  {
	    event IFmPrintEvents_PrintStartEventHandler IFmPrintEvents_Event.PrintStart
	    {
	      add { add_PrintStart(value); }
	      remove { remove_PrintStart(value); }
	    }
	    event IFmPrintEvents_PrintCompleteEventHandler IFmPrintEvents_Event.PrintComplete
	    {
	      add { add_PrintComplete(value); }
	      remove { remove_PrintComplete(value); }
	    }
	  }
	#endregion
}
