/*
 * Lets .NET code drive a COM image-correction control and receive its events. The interfaces
 * declare the control's dispatch methods and the event interface it calls back on. The event
 * provider turns each .NET handler subscription into a COM connection-point advisory. Each add_
 * call finds the connection point on first use, creates a sink, advises it, and records it with
 * its cookie; the sink then forwards incoming calls to the one delegate stored on it. Each remove_
 * call unadvises the first sink holding an equal delegate, and releases the connection point once
 * the last sink goes, so the next add starts over. Every add and remove runs under a lock on the
 * provider instance.
 */
namespace QuameNix
{
    
    
    /// <summary>
    /// Receives the control's event calls. With ClassInterfaceType.None, COM reaches it only
    /// through the event interface it implements. Each add_ call creates one sink and sets only one
    /// delegate field on it, so each sink forwards a single event kind and ignores the others.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _DEVSImageCorrectionEvents_SinkHelper : _DEVSImageCorrectionEvents
    {
        
        /// <summary>
        /// These fields are public so the provider can fill in the handler after Advise has
        /// returned a cookie; a null field means this sink does not forward that event.
        /// </summary>
        public _DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler m_UpdateStatusMessageDelegate;
        
        public _DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler m_UpdateCaptureProgressDelegate;
        
        public _DEVSImageCorrectionEvents_ReadyStateChangeEventHandler m_ReadyStateChangeDelegate;
        
        /// <summary>
        /// Holds the cookie that Advise returned for this sink; remove_ passes it back to Unadvise.
        /// It stays 0 until Advise succeeds.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Forwards the argument to the status handler when this sink holds one; otherwise the call
        /// is dropped.
        /// </summary>
        public void UpdateStatusMessage(int a)
        {
            if ((this.m_UpdateStatusMessageDelegate != null)) {
                this.m_UpdateStatusMessageDelegate(a);
                return;
            }
            return;
        }
        
        /// <summary>
        /// Same forwarding rule as UpdateStatusMessage, using the progress slot.
        /// </summary>
        public void UpdateCaptureProgress(int a)
        {
            if ((this.m_UpdateCaptureProgressDelegate != null)) {
                this.m_UpdateCaptureProgressDelegate(a);
                return;
            }
            return;
        }
        
        /// <summary>
        /// Carries no argument; it is dropped when no ready-state handler is set on this sink.
        /// </summary>
        public void ReadyStateChange()
        {
            if ((this.m_ReadyStateChangeDelegate != null)) {
                this.m_ReadyStateChangeDelegate();
                return;
            }
            return;
        }
        
        /// <summary>
        /// Internal, so only this assembly creates sinks. Every slot starts empty and the cookie
        /// starts at 0 until the provider fills them in.
        /// </summary>
        internal _DEVSImageCorrectionEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_UpdateStatusMessageDelegate = null;
            this.m_UpdateCaptureProgressDelegate = null;
            this.m_ReadyStateChangeDelegate = null;
        }
    }
    
    internal sealed partial class _DEVSImageCorrectionEvents_EventProvider : _DEVSImageCorrectionEvents_Event, System.IDisposable
    {
        
        /// <summary>
        /// Set once by the constructor and used only by Init, which runs on each first add after a
        /// full teardown.
        /// </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// One entry per successful add, in subscription order. It is null before the first add and
        /// again after the last sink is removed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null means not connected; each add_ tests this field to decide whether Init must run.
        /// </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Runs only under the lock and only while the connection point is null.
        /// FindConnectionPoint reports failure by throwing, so on error the list is never created
        /// and the connection point field stays null. The next add then tries again.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.UCOMIConnectionPoint connectionPoint = null;
            // Guid(byte[]) accepts exactly 16 bytes and throws ArgumentException for any other
            // length.
            System.Guid eventsIid = new System.Guid(new byte[] { 12, 47, 58, 59, 190, 255, 212, 17, 151, 65, 0, 6, 41, 67, 16, 56 });
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out connectionPoint);
            this.m_ConnectionPoint = connectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Each call advises a separate sink, even for the same handler. Adding one handler twice
        /// therefore gives two sinks and two calls per event, and one remove takes away only one of
        /// them.
        /// </summary>
        public void add_UpdateStatusMessage(_DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler handler)
        {
            // The lock on this instance serializes adds, removes and Init, so two first adds
            // cannot both create a connection point.
            System.Threading.Monitor.Enter(this);

            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DEVSImageCorrectionEvents_SinkHelper sinkHelper = new _DEVSImageCorrectionEvents_SinkHelper();
                int cookie = 0;
                // Advise runs before the delegate is stored. An event that reaches this sink
                // between Advise and the assignment below finds an empty slot and is dropped by
                // the sink's null check.
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_UpdateStatusMessageDelegate = handler;
                // If Advise throws, execution never reaches this line, so the list holds only
                // sinks that hold a cookie.
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matching uses delegate Equals, which compares target and method. A fresh delegate over
        /// the same method and object therefore removes an earlier subscription, and a handler that
        /// matches nothing leaves everything unchanged.
        /// </summary>
        public void remove_UpdateStatusMessage(_DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);

            try {
                // A remove before any add, or after the last sink was removed, finds no list and
                // does nothing.
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                // The loop bound is captured before any removal. This works only because every
                // path that calls RemoveAt breaks out at once.
                for (int i = 0; (i < count); i = (i + 1)) {
                    _DEVSImageCorrectionEvents_SinkHelper sinkHelper = ((_DEVSImageCorrectionEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                    if (((sinkHelper.m_UpdateStatusMessageDelegate != null) 
                                && (sinkHelper.m_UpdateStatusMessageDelegate.Equals(handler) != false))) {
                        // The sink leaves the list before Unadvise, so if Unadvise throws, the
                        // sink is already gone from the list although the control may still hold
                        // it.
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        // count is the list size before this removal. For example, with 3 sinks
                        // count is 3 and the loop breaks with 2 sinks still advised. With 1 sink
                        // count is 1, and the code falls through to tear down the connection.
                        if ((count > 1)) {
                            break;
                        }
                        // Releasing the wrapper and nulling both fields sends the next add back
                        // through Init, which looks up the connection point and builds a new list.
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                        break;
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Uses the same steps as add_UpdateStatusMessage but stores the handler in the progress
        /// slot, so the sink forwards only progress calls.
        /// </summary>
        public void add_UpdateCaptureProgress(_DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);

            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DEVSImageCorrectionEvents_SinkHelper sinkHelper = new _DEVSImageCorrectionEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_UpdateCaptureProgressDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Searches only the progress slot, so status and ready-state sinks are never matched here.
        /// It shares the teardown rule that the last removal of any kind releases the connection
        /// point.
        /// </summary>
        public void remove_UpdateCaptureProgress(_DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);

            try {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int i = 0; (i < count); i = (i + 1)) {
                    _DEVSImageCorrectionEvents_SinkHelper sinkHelper = ((_DEVSImageCorrectionEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                    if (((sinkHelper.m_UpdateCaptureProgressDelegate != null) 
                                && (sinkHelper.m_UpdateCaptureProgressDelegate.Equals(handler) != false))) {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        if ((count > 1)) {
                            break;
                        }
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                        break;
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Uses the same steps as the other adds, with the handler stored in the ready-state slot.
        /// </summary>
        public void add_ReadyStateChange(_DEVSImageCorrectionEvents_ReadyStateChangeEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);

            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DEVSImageCorrectionEvents_SinkHelper sinkHelper = new _DEVSImageCorrectionEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ReadyStateChangeDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Uses the same first-match removal and last-sink teardown as the other removes, keyed on
        /// the ready-state slot.
        /// </summary>
        public void remove_ReadyStateChange(_DEVSImageCorrectionEvents_ReadyStateChangeEventHandler handler)
        {
            System.Threading.Monitor.Enter(this);

            try {
                int count = (this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count;
                for (int i = 0; (i < count); i = (i + 1)) {
                    _DEVSImageCorrectionEvents_SinkHelper sinkHelper = ((_DEVSImageCorrectionEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                    if (((sinkHelper.m_ReadyStateChangeDelegate != null) 
                                && (sinkHelper.m_ReadyStateChangeDelegate.Equals(handler) != false))) {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                        if ((count > 1)) {
                            break;
                        }
                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                        this.m_ConnectionPoint = null;
                        this.m_aEventSinkHelpers = null;
                        break;
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only stores the container; no COM call happens until the first add. The cast throws
        /// InvalidCastException if the object is not a connection-point container.
        /// </summary>
        public _DEVSImageCorrectionEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.UCOMIConnectionPointContainer)(container));
        }
        
        public void Dispose()
        {
            this.Finalize();
            System.GC.SuppressFinalize(this);
        }
    }
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.GuidAttribute("3B3A2F0B-FFBE-11D4-9741-000629431038")]
    public partial interface _DEVSImageCorrection
    {
        
        /// <summary>
        /// The interface is IDispatch-based, so calls are dispatched by these DispIds rather than
        /// by member order. With PreserveSig, the int result comes back to the caller as is instead
        /// of being turned into an exception.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int evsImageCorrection([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strCoeffFile, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strProjectionFileSpec, int lStartIndex, int lEndIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strBrightFieldFileName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strDarkFieldFileName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strCorrectedUnwarpFileSpec, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strTiltFileName);
        
        /// <summary>
        /// Returns the control's int result unchanged, like evsImageCorrection.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int StopCorrection();
        
        /// <summary>
        /// The flag crosses as a signed byte; this declaration gives no meaning to particular
        /// values.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        int SetDynamicRange(sbyte bHighDynamicRange);
    }
    
    /// <summary>
    /// The control calls sinks through IDispatch, so each method below is reached by its DispId.
    /// The sink helper must implement all three.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.GuidAttribute("3B3A2F0C-FFBE-11D4-9741-000629431038")]
    public interface _DEVSImageCorrectionEvents
    {
        
        /// <summary>
        /// The sink maps this to the ready-state handler slot.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-609)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void ReadyStateChange();
        
        /// <summary>
        /// The sink maps this to the progress handler slot and passes the int through unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UpdateCaptureProgress(int lPercentDone);
        
        /// <summary>
        /// The sink maps this to the status handler slot.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void UpdateStatusMessage(int StatusMessage);
    }
    
    /// <summary>
    /// ComVisible(false) keeps these handler types out of COM. They are used only on the .NET side
    /// to hold the callbacks.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVSImageCorrectionEvents_ReadyStateChangeEventHandler();
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler(int lPercentDone);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler(int StatusMessage);
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate | System.Runtime.InteropServices.TypeLibTypeFlags.FLicensed | System.Runtime.InteropServices.TypeLibTypeFlags.FControl)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.GuidAttribute("3B3A2F0D-FFBE-11D4-9741-000629431038")]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("QuameNix._DEVSImageCorrectionEvents\0\0")]
    public partial class torbetorImageCorrectionClass : _DEVSImageCorrection, torbetorImageCorrection, _DEVSImageCorrectionEvents_Event
    {
        
        /// <summary>
        /// The method is extern with InternalCall, so it has no managed body; the runtime routes
        /// the call to the underlying COM object at the same DispId as the interface.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int evsImageCorrection([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strCoeffFile, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strProjectionFileSpec, int lStartIndex, int lEndIndex, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strBrightFieldFileName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strDarkFieldFileName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strCorrectedUnwarpFileSpec, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string strTiltFileName);
        
        /// <summary>
        /// Routed to the COM object in the same way, with the int result preserved.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int StopCorrection();
        
        /// <summary>
        /// Routed in the same way; the sbyte argument is passed through unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern int SetDynamicRange(sbyte bHighDynamicRange);
    }
}
