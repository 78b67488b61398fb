/*
 * Connects managed delegates to the connection-point events of a COM camera object and declares
 * that camera class for interop. The event provider is built around the COM object's
 * connection-point container. On the first subscription it looks up the events connection point.
 * Each subscription creates one sink helper holding one delegate, advises that sink on the
 * connection point and keeps it in a shared list. Removing a handler unadvises its sink, and
 * removing the last sink of any kind releases the connection point so the next subscription looks
 * it up again. The sink helper forwards each incoming event to its delegate.
 */
using System;
using System.Runtime.CompilerServices;
using System.Collections;
using System.Reflection;
using System.Runtime.InteropServices;

namespace JalviLio
{
	/// <summary>
	/// With no class interface generated, COM callers see this sink only through the event
	/// interface it implements.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class _DEVS_FGT_CameraEvents_SinkHelper : _DEVS_FGT_CameraEvents
	{
		/// <summary>
		/// The provider's add methods set just one of these six delegates per sink, so a sink
		/// forwards only the event it was created for; the rest stay null and their events are
		/// ignored.
		/// </summary>
		public _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler m_AL_RemoveVialFromScannerDelegate = null;
		public _DEVS_FGT_CameraEvents_EventsDoEventHandler m_EventsDoDelegate = null;
		public _DEVS_FGT_CameraEvents_DoorOpenedEventHandler m_DoorOpenedDelegate = null;
		public _DEVS_FGT_CameraEvents_ScanFinishedEventHandler m_ScanFinishedDelegate = null;
		public _DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler m_UpdateCaptureProgressDelegate = null;
		public _DEVS_FGT_CameraEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate = null;
		/// <summary>
		/// Cookie returned by Advise for this sink, handed back to Unadvise when the handler is
		/// removed.
		/// </summary>
		public int m_dwCookie = 0;
		/// <summary>
		/// Called by the COM source through the connection point; the int argument is passed to the
		/// delegate unchanged.
		/// </summary>
		public void AL_RemoveVialFromScanner(int a)
		{
			// With no delegate set, the event is dropped without error, which is the normal case
			// for sinks advised for another event.
			if(m_AL_RemoveVialFromScannerDelegate != null) 
			{
				m_AL_RemoveVialFromScannerDelegate(a);
				return;
			}
		}
		/// <summary>
		/// Forwards a parameterless event; like the others, it does nothing for sinks created for a
		/// different event.
		/// </summary>
		public void EventsDo()
		{
			if(m_EventsDoDelegate != null) 
			{
				m_EventsDoDelegate();
				return;
			}
		}
		public void DoorOpened()
		{
			if(m_DoorOpenedDelegate != null) 
			{
				m_DoorOpenedDelegate();
				return;
			}
		}
		/// <summary>
		/// Passes the event's int argument to the ScanFinished delegate unchanged.
		/// </summary>
		public void ScanFinished(int a)
		{
			if(m_ScanFinishedDelegate != null) 
			{
				m_ScanFinishedDelegate(a);
				return;
			}
		}
		/// <summary>
		/// Passes the event's int argument to the progress delegate unchanged.
		/// </summary>
		public void UpdateCaptureProgress(int a)
		{
			if(m_UpdateCaptureProgressDelegate != null) 
			{
				m_UpdateCaptureProgressDelegate(a);
				return;
			}
		}
		public void ReadyStateChange()
		{
			if(m_ReadyStateChangeDelegate != null) 
			{
				m_ReadyStateChangeDelegate();
				return;
			}
		}
		/// <summary>
		/// Internal, so within this assembly sinks are created by the provider's add methods, which
		/// also set the cookie and the delegate.
		/// </summary>
		internal _DEVS_FGT_CameraEvents_SinkHelper()
		{
		}
	}
	sealed partial class _DEVS_FGT_CameraEvents_EventProvider : _DEVS_FGT_CameraEvents_Event, IDisposable
	{
		/// <summary>
		/// Set once by the constructor; Init queries it each time the connection point has to be
		/// looked up again.
		/// </summary>
		private UCOMIConnectionPointContainer m_ConnectionPointContainer = null;
		/// <summary>
		/// Shared by all six events; it is null before the first add and after the last sink is
		/// removed, so a count taken from it covers sinks of every kind.
		/// </summary>
		private ArrayList m_aEventSinkHelpers = null;
		/// <summary>
		/// Null means not yet looked up or already released, and the add methods use it as the
		/// signal to call Init.
		/// </summary>
		private UCOMIConnectionPoint m_ConnectionPoint = null;
		/// <summary>
		/// Looks up the events connection point by interface ID and starts a fresh, empty sink
		/// list; it runs only under the lock from an add method.
		/// </summary>
		void Init()
		{
			UCOMIConnectionPoint oConnectionPoint = null;
			Guid IID_ICameraEvents = new Guid(0xE150649F, 0xd546, 0x11d4, 0x97, 0x2b, 0x00, 0x06, 0x29, 0x43, 0x10, 0x38);
			m_ConnectionPointContainer.FindConnectionPoint(ref IID_ICameraEvents, out
			oConnectionPoint);
			m_ConnectionPoint = oConnectionPoint;
			m_aEventSinkHelpers = new ArrayList();
		}
		public void add_AL_RemoveVialFromScanner(_DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler
		 handler)
		{
			// The lock on this serializes adds and removes, so Init runs once per connection and
			// the list is never changed by two threads at once.
			lock(this)
			{
				if(m_ConnectionPoint == null)
					Init();
				// Each handler gets its own sink and its own advise, so three added handlers mean
				// three advisements with three cookies.
				_DEVS_FGT_CameraEvents_SinkHelper oSink = new _DEVS_FGT_CameraEvents_SinkHelper();
				int dwCookie;
				// Advise comes before the delegate is stored, so an event that arrives in between
				// finds a null delegate and is dropped.
				m_ConnectionPoint.Advise(oSink, out dwCookie);
				oSink.m_dwCookie = dwCookie;
				oSink.m_AL_RemoveVialFromScannerDelegate = handler;
				m_aEventSinkHelpers.Add (oSink);
			}
		}
		public void remove_AL_RemoveVialFromScanner(_DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler
		 handler)
		{
			lock(this)
			{
				// A remove before any add, or after the list was released, sees a count of zero
				// and does nothing.
				int nCount = (m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; (i < nCount); i++) 
				{
					_DEVS_FGT_CameraEvents_SinkHelper oSink = (_DEVS_FGT_CameraEvents_SinkHelper)
					m_aEventSinkHelpers[i];
					// Only the first sink whose delegate equals the handler is removed; a handler added
					// twice needs two removals, one per advised sink.
					if (oSink.m_AL_RemoveVialFromScannerDelegate != null && 
					 oSink.m_AL_RemoveVialFromScannerDelegate.Equals(handler))
					{
						// The sink leaves the list before Unadvise, and the break right after
						// stops the loop from reading past the list, whose count is now one less
						// than nCount.
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
						// nCount is the size before removal, so 1 means the list is now empty; for
						// example, with two sinks advised, the first removal sees 2 and keeps the
						// connection, and the second sees 1 and releases it.
						if(nCount==1)
						{
							// Releasing the connection point and nulling both fields sends the
							// next add back through Init.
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
		/// Same advise pattern as the other add methods, storing the handler in the EventsDo slot.
		/// </summary>
		public void add_EventsDo(_DEVS_FGT_CameraEvents_EventsDoEventHandler handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
					Init();
				_DEVS_FGT_CameraEvents_SinkHelper oSink = new _DEVS_FGT_CameraEvents_SinkHelper();
				int dwCookie;
				m_ConnectionPoint.Advise(oSink, out dwCookie);
				oSink.m_dwCookie = dwCookie;
				oSink.m_EventsDoDelegate = handler;
				m_aEventSinkHelpers.Add (oSink);
			}
		}
		public void remove_EventsDo(_DEVS_FGT_CameraEvents_EventsDoEventHandler handler)
		{
			lock(this)
			{
				// Matching uses delegate Equals, so only the same target and method removes a
				// sink; the first match found is the one removed.
				int nCount = (m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; (i < nCount); i++) 
				{
					_DEVS_FGT_CameraEvents_SinkHelper oSink = (_DEVS_FGT_CameraEvents_SinkHelper)
					m_aEventSinkHelpers[i];
					if (oSink.m_EventsDoDelegate != null && 
					 oSink.m_EventsDoDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
						if(nCount==1)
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
		/// Same pattern: one new sink per DoorOpened handler, advised and added to the shared list.
		/// </summary>
		public void add_DoorOpened(_DEVS_FGT_CameraEvents_DoorOpenedEventHandler
		 handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
					Init();
				_DEVS_FGT_CameraEvents_SinkHelper oSink = new _DEVS_FGT_CameraEvents_SinkHelper();
				int dwCookie;
				m_ConnectionPoint.Advise(oSink, out dwCookie);
				oSink.m_dwCookie = dwCookie;
				oSink.m_DoorOpenedDelegate = handler;
				m_aEventSinkHelpers.Add (oSink);
			}
		}
		public void remove_DoorOpened(_DEVS_FGT_CameraEvents_DoorOpenedEventHandler
		 handler)
		{
			lock(this)
			{
				// The count includes sinks of other events, so removing the last DoorOpened
				// handler keeps the connection while any other handler remains.
				int nCount = (m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; (i < nCount); i++) 
				{
					_DEVS_FGT_CameraEvents_SinkHelper oSink = (_DEVS_FGT_CameraEvents_SinkHelper)
					m_aEventSinkHelpers[i];
					if (oSink.m_DoorOpenedDelegate != null && 
					 oSink.m_DoorOpenedDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
						if(nCount==1)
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
		/// One advised sink per ScanFinished handler, tracked by its cookie in the shared list.
		/// </summary>
		public void add_ScanFinished(_DEVS_FGT_CameraEvents_ScanFinishedEventHandler
		 handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
					Init();
				_DEVS_FGT_CameraEvents_SinkHelper oSink = new _DEVS_FGT_CameraEvents_SinkHelper();
				int dwCookie;
				m_ConnectionPoint.Advise(oSink, out dwCookie);
				oSink.m_dwCookie = dwCookie;
				oSink.m_ScanFinishedDelegate = handler;
				m_aEventSinkHelpers.Add (oSink);
			}
		}
		public void remove_ScanFinished(_DEVS_FGT_CameraEvents_ScanFinishedEventHandler
		 handler)
		{
			lock(this)
			{
				// Searches the whole list but removes only the first sink whose ScanFinished
				// delegate equals the handler.
				int nCount = (m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; (i < nCount); i++) 
				{
					_DEVS_FGT_CameraEvents_SinkHelper oSink = (_DEVS_FGT_CameraEvents_SinkHelper)
					m_aEventSinkHelpers[i];
					if (oSink.m_ScanFinishedDelegate != null && 
					 oSink.m_ScanFinishedDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
						if(nCount==1)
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
		/// Same advise pattern, storing the handler in the progress slot.
		/// </summary>
		public void add_UpdateCaptureProgress(_DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler
		 handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
					Init();
				_DEVS_FGT_CameraEvents_SinkHelper oSink = new _DEVS_FGT_CameraEvents_SinkHelper();
				int dwCookie;
				m_ConnectionPoint.Advise(oSink, out dwCookie);
				oSink.m_dwCookie = dwCookie;
				oSink.m_UpdateCaptureProgressDelegate = handler;
				m_aEventSinkHelpers.Add (oSink);
			}
		}
		public void remove_UpdateCaptureProgress(_DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler
		 handler)
		{
			lock(this)
			{
				// Removes at most one matching progress sink per call, releasing the connection
				// when it was the last sink of any kind.
				int nCount = (m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; (i < nCount); i++) 
				{
					_DEVS_FGT_CameraEvents_SinkHelper oSink = (_DEVS_FGT_CameraEvents_SinkHelper)
					m_aEventSinkHelpers[i];
					if (oSink.m_UpdateCaptureProgressDelegate != null && 
					 oSink.m_UpdateCaptureProgressDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
						if(nCount==1)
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
		/// Same advise pattern, storing the handler in the ReadyStateChange slot.
		/// </summary>
		public void add_ReadyStateChange(_DEVS_FGT_CameraEvents_ReadyStateChangeEventHandler
		 handler)
		{
			lock(this)
			{
				if(m_ConnectionPoint == null)
					Init();
				_DEVS_FGT_CameraEvents_SinkHelper oSink = new _DEVS_FGT_CameraEvents_SinkHelper();
				int dwCookie;
				m_ConnectionPoint.Advise(oSink, out dwCookie);
				oSink.m_dwCookie = dwCookie;
				oSink.m_ReadyStateChangeDelegate = handler;
				m_aEventSinkHelpers.Add (oSink);
			}
		}
		public void remove_ReadyStateChange(_DEVS_FGT_CameraEvents_ReadyStateChangeEventHandler
		 handler)
		{
			lock(this)
			{
				// As in the other remove methods, a handler not found leaves the list and
				// connection untouched.
				int nCount = (m_aEventSinkHelpers == null) ? 0 : m_aEventSinkHelpers.Count;
				for (int i = 0; (i < nCount); i++) 
				{
					_DEVS_FGT_CameraEvents_SinkHelper oSink = (_DEVS_FGT_CameraEvents_SinkHelper)
					m_aEventSinkHelpers[i];
					if (oSink.m_ReadyStateChangeDelegate != null && 
					 oSink.m_ReadyStateChangeDelegate.Equals(handler))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(oSink.m_dwCookie);
						if(nCount==1)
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
		/// Only casts and stores the container; no COM call happens until the first handler is
		/// added.
		/// </summary>
		public _DEVS_FGT_CameraEvents_EventProvider(object pContainer)
		{
			m_ConnectionPointContainer = (UCOMIConnectionPointContainer)pContainer;
		}
		public void Dispose()
		{
			// Looks up the instance's nonpublic Finalize by reflection and invokes it directly,
			// then suppresses finalization so the garbage collector does not run it again.
			GetType().GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
			GC.SuppressFinalize(this);
		}
	}
	[TypeLibType((short)(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl))]
	[Guid("E15064A0-D546-11D4-972B-000629431038")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces("JalviLio._DEVS_FGT_CameraEvents\0\0")]
	[ComImport()]
	public partial class TORBETOR_FGT_CameraClass : _DEVS_FGT_Camera, TORBETOR_FGT_Camera, _DEVS_FGT_CameraEvents_Event
	{
		/// <summary>
		/// These extern InternalCall members have no managed body; on this ComImport class the
		/// runtime routes each call to the COM object, and DispId gives the member's dispatch ID on
		/// that interface.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(96)]
		public extern virtual int StopScanning();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(97)]
		public extern virtual double GetHalfDetectorWidth();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(98)]
		public extern virtual void SetProtocolAir(float fAir);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(99)]
		public extern virtual void SetProtocolWater(float fWater);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(100)]
		public extern virtual void SetProtocolBoneHU(int lBoneHU);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(102)]
		public extern virtual int HomeTheRotationStageCW();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(103)]
		public extern virtual int HomeTheRotationStageCCW();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(104)]
		public extern virtual int HomeTheMagnificationStageRight();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(105)]
		public extern virtual int HomeTheMagnificationStageLeft();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(106)]
		public extern virtual int HomeTheBedStageRight();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(107)]
		public extern virtual int HomeTheBedStageLeft();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(108)]
		public extern virtual int HomeTheElevationStageRight();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(109)]
		public extern virtual int HomeTheElevationStageLeft();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(110)]
		public extern virtual int HomeTheCentringStageRight();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(111)]
		public extern virtual int HomeTheCentringStageLeft();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(113)]
		public extern virtual int SetScanDirectory([MarshalAs(UnmanagedType.BStr)] string
		 strScanDir);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(114)]
		public extern virtual int Scan();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(115)]
		public extern virtual int QuitProgram();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(116)]
		public extern virtual int HomeStages();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(117)]
		public extern virtual int MoveStagesToStartingPositions();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(119)]
		public extern virtual int AL_MoveMagToPosition(double dPositionOfMag);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(120)]
		public extern virtual int AL_MoveElevationToPosition(double dElevation);
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(121)]
		public extern virtual int AL_HomeAndMoveElevationToPosition();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(122)]
		public extern virtual int Fluoro();
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(123)]
		public extern virtual int CheckErrors();
	}
}
