/*
 * Connects managed handlers to the print component's start and complete notifications, and exposes
 * the component's About call. Each handler added through the event provider gets its own sink
 * helper. The provider registers that helper with the component's connection point and keeps it in
 * a list, along with the cookie that registration returns. When the component fires an event, the
 * helper passes the arguments to its one stored delegate. Removing a handler finds its helper by
 * delegate equality and unregisters it by cookie; after the last helper goes, the provider
 * releases the connection point, so the next add looks it up again.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Collections;

namespace PRINTCTRLLib
{

	#region 组件IFmPrintEvents的事件消化器定义
	  /// <summary>
	  /// Receives the printed file name, a status value and the page count when a job ends.
	  /// </summary>
	  [ComVisible(false)]	
	  public delegate void IFmPrintEvents_PrintCompleteEventHandler([In][MarshalAs(UnmanagedType.BStr)] string PrintFileName,short Status, int Pages);
	  /// <summary>
	  /// The file name is marshaled in and out by reference, so a value the handler assigns is
	  /// returned to the component as the callback's out argument.
	  /// </summary>
	  [ComVisible(false)]	
	  public delegate void IFmPrintEvents_PrintStartEventHandler([In][Out][MarshalAs(UnmanagedType.BStr)] ref string PrintFileName);
	#endregion
	  
    #region 组件IFmPrintEvents的回调接口定义 
	  /// <summary>
	  /// Each instance is created by one add call and holds only that call's delegate, so the other
	  /// callback does nothing on it.
	  /// </summary>
	  [ClassInterface(ClassInterfaceType.None)]
	  public sealed class IFmPrintEvents_SinkHelper : IFmPrintEvents
	  {

	     /// <summary>
	     /// Set by Advise, and later handed to Unadvise when the handler is removed.
	     /// </summary>
	     public int m_dwCookie;
	     public IFmPrintEvents_PrintCompleteEventHandler m_PrintCompleteDelegate = null; 
		 public IFmPrintEvents_PrintStartEventHandler m_PrintStartDelegate = null; 
	    
		public void PrintComplete(
		   System.String PrintFileName,System.Int16 Status, int Pages)
			{        
			// With no delegate stored, the callback simply returns.
			if (null != m_PrintCompleteDelegate) m_PrintCompleteDelegate(PrintFileName,/*Value of Status*/Status, /*Value of Pages*/Pages );
			}
		public void PrintStart(ref System.String PrintFileName)
			{        
			// The ref argument carries any change the handler makes back to the caller.
			if (null != m_PrintStartDelegate) m_PrintStartDelegate(ref PrintFileName );
			}	    

		/// <summary>
		/// Both delegates start null; the provider's add method sets exactly one of them after
		/// Advise.
		/// </summary>
		internal IFmPrintEvents_SinkHelper()
			{
			m_dwCookie = 0;
			m_PrintCompleteDelegate = null;
			m_PrintStartDelegate = null;
			}
	  }
    #endregion    


	 #region 组件IFmPrintEvents的事件提供器定义  
	    internal sealed partial class IFmPrintEvents_EventProvider : IFmPrintEvents_Event,IDisposable
	    {
 			/// <summary>
 			/// Set once by the constructor and used by Init to locate the event source.
 			/// </summary>
 			private UCOMIConnectionPointContainer m_ConnectionPointContainer;
	  		/// <summary>
	  		/// Helpers currently advised; it is null before the first add and again after the last
	  		/// remove empties it.
	  		/// </summary>
	  		private ArrayList m_aEventSinkHelpers;
	        /// <summary>
	        /// Null means not connected; each add checks this to decide whether Init must run
	        /// first.
	        /// </summary>
	        private UCOMIConnectionPoint m_ConnectionPoint;

	 		private void Init()
			{
				UCOMIConnectionPoint tmpConnectionPoint = null;
				// The same IID that the IFmPrintEvents interface declares, so the container
				// returns the point that fires those events.
				Guid tmpIID = new Guid(0xE3BDB1C3,0x49AA,0x11D2,0xB9,0x6B,0x00,0xA0,0x24,0x3D,0x54,0xA2);
				m_ConnectionPointContainer.FindConnectionPoint
																  (ref tmpIID, out tmpConnectionPoint);
				m_ConnectionPoint = (UCOMIConnectionPoint) tmpConnectionPoint;
				m_aEventSinkHelpers = new System.Collections.ArrayList();
			}

			public void add_PrintComplete(IFmPrintEvents_PrintCompleteEventHandler handler)
			{
				// Locking on this object serializes adds and removes over the shared list and
				// connection point.
				System.Threading.Monitor.Enter(this);
					try {
						if (null == m_ConnectionPoint) Init();
						IFmPrintEvents_SinkHelper tmpSinkHelper = new IFmPrintEvents_SinkHelper();
							// Advise happens before the delegate is stored, so an event arriving
							// in between finds a null delegate and is dropped.
							m_ConnectionPoint.Advise(tmpSinkHelper, out tmpSinkHelper.m_dwCookie);
							tmpSinkHelper.m_PrintCompleteDelegate = handler;
							m_aEventSinkHelpers.Add(tmpSinkHelper);
				     }
				     finally {
					 System.Threading.Monitor.Exit(this);
				      }
			}
			public void remove_PrintComplete(IFmPrintEvents_PrintCompleteEventHandler handler)
			{
				System.Threading.Monitor.Enter(this);
					try {
						// Count is read before removal. With count 1, the removal empties the
						// list, the check below falls through, and the connection point is
						// released and both fields are cleared. With count 3, only the matching
						// helper is unadvised. Only the first match is removed, so a handler added
						// twice needs two removes.
						int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
						for (int index = 0;index < count;++index) {
							IFmPrintEvents_SinkHelper tmpSinkHelper = (IFmPrintEvents_SinkHelper)m_aEventSinkHelpers[index];
								if ((null != tmpSinkHelper.m_PrintCompleteDelegate) && tmpSinkHelper.m_PrintCompleteDelegate.Equals(handler)){
									m_aEventSinkHelpers.RemoveAt(index);
									m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
									if (1 < count) break;
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
						}
				     }
				     finally {
					 System.Threading.Monitor.Exit(this);
				      }
			}
			/// <summary>
			/// Same steps as add_PrintComplete, but the helper stores the start delegate instead.
			/// </summary>
			public void add_PrintStart(IFmPrintEvents_PrintStartEventHandler handler)
			{
				System.Threading.Monitor.Enter(this);
					try {
						if (null == m_ConnectionPoint) Init();
						IFmPrintEvents_SinkHelper tmpSinkHelper = new IFmPrintEvents_SinkHelper();
							m_ConnectionPoint.Advise(tmpSinkHelper, out tmpSinkHelper.m_dwCookie);
							tmpSinkHelper.m_PrintStartDelegate = handler;
							m_aEventSinkHelpers.Add(tmpSinkHelper);
				     }
				     finally {
					 System.Threading.Monitor.Exit(this);
				      }
			}
			/// <summary>
			/// Matches on the start delegate; both kinds share one list, so the last remove of
			/// either kind releases the connection point.
			/// </summary>
			public void remove_PrintStart(IFmPrintEvents_PrintStartEventHandler handler)
			{
				System.Threading.Monitor.Enter(this);
					try {
						int count = (null == m_aEventSinkHelpers) ? 0 : m_aEventSinkHelpers.Count;
						for (int index = 0;index < count;++index) {
							IFmPrintEvents_SinkHelper tmpSinkHelper = (IFmPrintEvents_SinkHelper)m_aEventSinkHelpers[index];
								if ((null != tmpSinkHelper.m_PrintStartDelegate) && tmpSinkHelper.m_PrintStartDelegate.Equals(handler)){
									m_aEventSinkHelpers.RemoveAt(index);
									m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
									if (1 < count) break;
									Marshal.ReleaseComObject(m_ConnectionPoint);
									m_ConnectionPoint = null;
									m_aEventSinkHelpers = null;
									break;
								}
						}
				     }
				     finally {
					 System.Threading.Monitor.Exit(this);
				      }
			}
			/// <summary>
			/// The cast throws unless the object implements UCOMIConnectionPointContainer; no
			/// connection is made until the first add.
			/// </summary>
			public IFmPrintEvents_EventProvider(object container)
			{
		   	  m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container;
			}
	       public void Dispose()
	       {
		     System.GC.SuppressFinalize(this);
	       }
	    }
	    #endregion
	  
	    #region 组件FmPrintClass的定义
	    /// <summary>
	    /// About is extern, so each call is dispatched to the COM object behind this class.
	    /// </summary>
	    [ClassInterface(ClassInterfaceType.None)]
           [ComImport]
           [Guid("E3BDB1C4-49AA-11D2-B96B-00A0243D54A2")]
           [TypeLibType(TypeLibTypeFlags.FCanCreate)]
           [ComSourceInterfaces("PRINTCTRLLib.IFmPrintEvents\0\0")]
	     public class FmPrintClass : IFmPrint, FmPrint, IFmPrintEvents_Event
           {
             [MethodImpl(MethodImplOptions.InternalCall)]
             [DispId(-552)]
             public virtual extern void About();

             public virtual extern event IFmPrintEvents_PrintStartEventHandler PrintStart;
             public virtual extern event IFmPrintEvents_PrintCompleteEventHandler PrintComplete;
           }
	    #endregion

	    #region 组件FmPrint的回调源接口定义
           /// <summary>
           /// Dispatch-only source interface that the sink helper implements; the component calls
           /// its methods by DispId 1 and 2.
           /// </summary>
           [ComImport]
	    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
           [Guid("E3BDB1C3-49AA-11D2-B96B-00A0243D54A2")]
           [TypeLibType(TypeLibTypeFlags.FOleAutomation)]
           public interface IFmPrintEvents
           {
             [MethodImpl(MethodImplOptions.InternalCall)]
             [DispId(1)]
             void PrintStart([In, Out, MarshalAs(UnmanagedType.BStr)] ref string PrintFileName);

             [MethodImpl(MethodImplOptions.InternalCall)]
             [DispId(2)]
             void PrintComplete([In, MarshalAs(UnmanagedType.BStr)] string PrintFileName,
                                   short Status, int Pages);
           }
	    #endregion

	    #region 组件IFmPrint的定义
           /// <summary>
           /// Dual interface that carries the component's About call.
           /// </summary>
           [ComImport]
	    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
           [Guid("E3BDB1C1-49AA-11D2-B96B-00A0243D54A2")]
           [TypeLibType(TypeLibTypeFlags.FOleAutomation | TypeLibTypeFlags.FDual)]
           public interface IFmPrint
           {
             [MethodImpl(MethodImplOptions.InternalCall)]
             [DispId(-552)]
             void About();
           }
    #endregion
}
