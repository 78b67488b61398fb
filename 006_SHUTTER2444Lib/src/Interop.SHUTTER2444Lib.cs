/*
 * Declares the managed view of a COM shutter control: a creatable, licensed control class, its
 * dispatch interface, and a ready-state event with the plumbing that connects .NET handlers to COM
 * connection points. Calls on the class go through the runtime to the COM object by dispatch id,
 * and each method returns the control's int result directly. A subscription runs through the
 * provider's add accessor, which finds the connection point on first use, and into a per-handler
 * sink helper that COM calls back. The provider's lock guards the shared helper list and
 * connection point.
 */
namespace SHUTTER2444Lib
{
	using System;
	using System.Collections;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System.Threading;

	[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl), Guid("CAAF4AFD-FEEA-11D4-9741-000629431038")]
	[ClassInterface(ClassInterfaceType.None)]
	[ComSourceInterfaces(typeof(_DShutter2444Events))]
	public partial class Shutter2444Class : _DShutter2444, Shutter2444, _DShutter2444Events_Event
	{
		/// <summary>
		/// Each extern member has no managed body; the runtime forwards the call to the COM object
		/// under the given dispatch id, and PreserveSig hands back its int as the return value.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int InitializeShutter();

		/// <summary>
		/// Camera type, bin mode and exposure time are plain ints whose accepted ranges are decided
		/// by the control; IsTheExposureTimeValid takes the same three values.
		/// </summary>
		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int startShutter(int lCameraType, int lBinMode, int lExposureTime);

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int stopShutter();

		[DispId(4)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int finishShutter();

		/// <summary>
		/// The evs-prefixed members take no arguments and return an int read from the control at
		/// call time; nothing in this code fixes their values.
		/// </summary>
		[DispId(5)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int evsTHOM4M();

		[DispId(6)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int evsTHOM8M();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
		public virtual extern int evsBIN1x1();

		[DispId(8)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int evsBIN2x2();

		[DispId(9)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int evsBIN4x4();

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int evsBIN8x8();

		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int evsSUCCESS();

		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		public virtual extern int evsFAILURE();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
		public virtual extern int IsTheExposureTimeValid(int cameraType, int binMode, int exposureTime);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
		public virtual extern int checkSerialPort();
	}

	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable), Guid("CAAF4AFB-FEEA-11D4-9741-000629431038")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public partial interface _DShutter2444
	{
		/// <summary>
		/// Dispatch ids here must match the class's members one for one, since IDispatch calls are
		/// routed by id rather than by name.
		/// </summary>
		[DispId(1)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int InitializeShutter();

		[DispId(2)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int startShutter(int lCameraType, int lBinMode, int lExposureTime);

		[DispId(3)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int stopShutter();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
		int finishShutter();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
		int evsTHOM4M();

		[DispId(6)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int evsTHOM8M();

		[DispId(7)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int evsBIN1x1();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
		int evsBIN2x2();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
		int evsBIN4x4();

		[DispId(10)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int evsBIN8x8();

		[DispId(11)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int evsSUCCESS();

		[DispId(12)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int evsFAILURE();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
		int IsTheExposureTimeValid(int cameraType, int binMode, int exposureTime);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
		int checkSerialPort();
	}

	/// <summary>
	/// ComVisible(false) keeps this delegate type out of what COM sees; it only gives .NET handlers
	/// their signature.
	/// </summary>
	[ComVisible(false)]
	public delegate void _DShutter2444Events_ReadyStateChangeEventHandler();

	[ComImport, Guid("CAAF4AFC-FEEA-11D4-9741-000629431038"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DShutter2444Events
	{
		/// <summary>
		/// -609 is the standard ActiveX ready-state-change dispatch id.
		/// </summary>
		[DispId(-609)]
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ReadyStateChange();
	}

	[ClassInterface(ClassInterfaceType.None)]
	internal sealed class _DShutter2444Events_SinkHelper : _DShutter2444Events
	{
		/// <summary>
		/// Cookie returned by Advise, kept so the remove accessor can pass it to Unadvise.
		/// </summary>
		public int m_dwCookie;
		public _DShutter2444Events_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate;

		internal _DShutter2444Events_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ReadyStateChangeDelegate = null;
		}

		public void ReadyStateChange()
		{
			// Advise runs before the delegate is assigned in the add accessor, so a callback
			// arriving in between finds null and is ignored.
			if (this.m_ReadyStateChangeDelegate != null)
			{
				this.m_ReadyStateChangeDelegate();
			}
		}
	}

	internal sealed class _DShutter2444Events_EventProvider : _DShutter2444Events_Event, IDisposable
	{
		private ArrayList m_aEventSinkHelpers;
		private UCOMIConnectionPoint m_ConnectionPoint;
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;

		public event _DShutter2444Events_ReadyStateChangeEventHandler ReadyStateChange
		{
			add
			{
				// Locks on the provider itself, so add and remove never interleave over the helper
				// list and connection point.
				Monitor.Enter(this);
				try
				{
					_DShutter2444Events_SinkHelper helper;
					// The first subscription, or the first after the list was reset, looks up the
					// connection point and creates a fresh list.
					if (this.m_ConnectionPoint == null)
					{
						this.Init();
					}
					// Each handler gets its own helper and cookie: two subscribed handlers mean
					// two Advise calls and two list entries.
					helper = new _DShutter2444Events_SinkHelper();
					int cookie = 0;
					this.m_ConnectionPoint.Advise(helper, out cookie);
					helper.m_dwCookie = cookie;
					helper.m_ReadyStateChangeDelegate = (_DShutter2444Events_ReadyStateChangeEventHandler) Delegate.Combine(helper.m_ReadyStateChangeDelegate, value);
					this.m_aEventSinkHelpers.Add(helper);
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
			remove
			{
				Monitor.Enter(this);
				try
				{
					// A null list, before any add or after a reset, gives zero and the loop does
					// nothing.
					int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
					for (int i = 0; i < count; i++)
					{
						_DShutter2444Events_SinkHelper helper = (_DShutter2444Events_SinkHelper) this.m_aEventSinkHelpers[i];
						// Only the first helper whose delegate equals the value is removed; an
						// unknown handler leaves everything unchanged.
						if ((helper.m_ReadyStateChangeDelegate != null) && helper.m_ReadyStateChangeDelegate.Equals(value))
						{
							this.m_aEventSinkHelpers.RemoveAt(i);
							this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
							// count was taken before RemoveAt, so 1 means the list just became
							// empty and both fields are reset; with two helpers the connection
							// point is kept.
							if (count == 1)
							{
								this.m_ConnectionPoint = null;
								this.m_aEventSinkHelpers = null;
							}
							return;
						}
					}
				}
				finally
				{
					Monitor.Exit(this);
				}
			}
		}

		public _DShutter2444Events_EventProvider(object objectWithConnectionPoints)
		{
			// The cast throws InvalidCastException if the object does not expose connection
			// points.
			this.m_ConnectionPointContainer = (UCOMIConnectionPointContainer) objectWithConnectionPoints;
		}

		public void Dispose()
		{
			GC.SuppressFinalize(this);
		}

		private void Init()
		{
			UCOMIConnectionPoint connectionPoint = null;
			// The 16-byte array builds the interface id handed to FindConnectionPoint, which looks
			// up the connection point for that outgoing interface.
			Guid eventsIid = new Guid(new byte[] { 252, 0x4a, 0xaf, 0xca, 0xea, 0xfe, 0xd4, 0x11, 0x97, 0x41, 0, 6, 0x29, 0x43, 0x10, 0x38 });
			this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out connectionPoint);
			this.m_ConnectionPoint = connectionPoint;
			this.m_aEventSinkHelpers = new ArrayList();
		}
	}
}
