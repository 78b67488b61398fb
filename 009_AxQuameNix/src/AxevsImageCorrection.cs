/*
 * Wraps a COM image-correction control so Windows Forms code can host it. Every property and
 * method forwards to the interface pointer held in ocx, and throws InvalidActiveXStateException
 * while that pointer is null. AttachInterfaces fills ocx from the hosted control. CreateSink then
 * connects a multicaster object to the control's event interface through a connection point
 * cookie. When the control fires an event, the multicaster wraps its raw arguments in a small
 * argument object and calls back into the wrapper, which raises the matching .NET event with the
 * wrapper itself as sender; DetachSink disconnects that cookie.
 */
using System;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.ComponentModel;
namespace AxQuameNix
{
	/// <summary>
	/// DefaultEvent makes UpdateCaptureProgress the handler the Forms designer creates on
	/// double-click. The CLSID here matches the one the constructor passes to the base class.
	/// </summary>
	[DefaultEvent("UpdateCaptureProgress"), DesignTimeVisible(true), AxHost.ClsidAttribute("{3b3a2f0d-ffbe-11d4-9741-000629431038}")]
	public class AxevsImageCorrection : ActiveX.AxContainer
	{
#region Private Member Variables
		/// <summary>
		/// Typed interface of the hosted control, set only by AttachInterfaces. While it is null,
		/// members throw instead of forwarding, and CreateSink has nothing to connect to.
		/// </summary>
		private QuameNix._DEVSImageCorrection ocx;
        /// <summary>
        /// Receives the control's COM event calls and forwards them to this wrapper; created in
        /// CreateSink just before the cookie that references it.
        /// </summary>
        private AxevsImageCorrectionEventMulticaster eventMulticaster;
        /// <summary>
        /// Connection made in CreateSink between the control's event source and eventMulticaster;
        /// DetachSink ends it through Disconnect, and it stays null if CreateSink failed.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
#endregion Private Member Variables
#region Public Properties
        /// <summary>
        /// DispId -525 is the standard COM ready-state identifier. Hidden serialization keeps this
        /// and the other properties out of designer-generated code, so their values reach the
        /// control only when set at run time.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-525)]
        virtual public int ReadyState
        {
            get
            {
                // Every member repeats this guard: with no interface pointer it throws
                // InvalidActiveXStateException naming the member and whether it was a get, set or
                // call, rather than failing with a NullReferenceException.
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ReadyState", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                // Read-only here; the value is fetched from the control on each access, with no
                // caching in the wrapper.
                return ocx.ReadyState;
            }
        }
        /// <summary>
        /// From here on each property is a read/write pass-through: getter and setter check ocx
        /// separately and hand the value to or from the control with no validation or conversion,
        /// so the wrapper does no range checking.
        /// </summary>
        [DispId(13), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public String evsCropFile
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("evsCropFile", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.evsCropFile;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("evsCropFile", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.evsCropFile = value;
            }
        }
        [DispId(1), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public int bStripMean
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bStripMean", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.bStripMean;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bStripMean", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.bStripMean = value;
            }
        }
        [DispId(2), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public String sTransformFileName
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("sTransformFileName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.sTransformFileName;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("sTransformFileName", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.sTransformFileName = value;
            }
        }
        [DispId(3), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public sbyte bMultiBrights
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bMultiBrights", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.bMultiBrights;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bMultiBrights", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.bMultiBrights = value;
            }
        }
        [DispId(4), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public double dAcqAngle
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("dAcqAngle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.dAcqAngle;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("dAcqAngle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.dAcqAngle = value;
            }
        }
        [DispId(5), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public double dMultiBrightAngle
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("dMultiBrightAngle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.dMultiBrightAngle;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("dMultiBrightAngle", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.dMultiBrightAngle = value;
            }
        }
        [DispId(6), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public int lLargestMultiBrightIndex
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("lLargestMultiBrightIndex", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.lLargestMultiBrightIndex;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("lLargestMultiBrightIndex", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.lLargestMultiBrightIndex = value;
            }
        }
        [DispId(7), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public sbyte bUsePreDark
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bUsePreDark", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.bUsePreDark;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bUsePreDark", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.bUsePreDark = value;
            }
        }
        [DispId(8), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public sbyte bHighEndOutliers
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bHighEndOutliers", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.bHighEndOutliers;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bHighEndOutliers", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.bHighEndOutliers = value;
            }
        }
        [DispId(9), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public sbyte bLowEndOutliers
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bLowEndOutliers", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.bLowEndOutliers;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bLowEndOutliers", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.bLowEndOutliers = value;
            }
        }
        [DispId(10), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public float fCentreOfRotation
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("fCentreOfRotation", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.fCentreOfRotation;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("fCentreOfRotation", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.fCentreOfRotation = value;
            }
        }
        [DispId(11), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public sbyte bNeighbourCorrection
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bNeighbourCorrection", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.bNeighbourCorrection;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bNeighbourCorrection", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.bNeighbourCorrection = value;
            }
        }
        [DispId(12), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public String sProjCorrOutputFile
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("sProjCorrOutputFile", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.sProjCorrOutputFile;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("sProjCorrOutputFile", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.sProjCorrOutputFile = value;
            }
        }
        /// <summary>
        /// iLogForProjCorr is a 16-bit short, unlike the int and sbyte properties above, so only
        /// values from -32768 to 32767 can be assigned.
        /// </summary>
        [DispId(17), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public short iLogForProjCorr
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("iLogForProjCorr", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.iLogForProjCorr;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("iLogForProjCorr", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.iLogForProjCorr = value;
            }
        }
        [DispId(18), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        virtual public sbyte bCOR
        {
            get
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bCOR", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.bCOR;
            }
            set
            {
                if (ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("bCOR", AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.bCOR = value;
            }
        }
#endregion Public Properties
#region Event Handlers
		/// <summary>
		/// These events are raised only through the RaiseOn methods below, which the multicaster
		/// calls when the control fires the matching COM event.
		/// </summary>
		public event _DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler UpdateStatusMessage;
		public event _DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler UpdateCaptureProgress;
		public event EventHandler ReadyStateChange;
#endregion Event Handlers
#region Public Methods
        /// <summary>
        /// Like every method here, returns the control's int result unchanged; the wrapper gives
        /// the value no meaning and never throws because of it.
        /// </summary>
        virtual public int SetDynamicRange(sbyte bHighDynamicRange)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetDynamicRange", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.SetDynamicRange(bHighDynamicRange);
        }
        /// <summary>
        /// Forwards a single call with no arguments; the wrapper keeps no state of its own about a
        /// running correction, so it neither blocks nor tracks this request.
        /// </summary>
        virtual public int StopCorrection()
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("StopCorrection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.StopCorrection();
        }
        /// <summary>
        /// Passes all eight arguments to the control in the same order, so callers must keep it:
        /// coefficient file, projection file spec, start and end index, bright and dark field
        /// files, output spec and tilt file. No argument is checked here; null strings and a start
        /// index above the end index reach the control as given.
        /// </summary>
        virtual public int evsImageCorrection(String strCoeffFile, String strProjectionFileSpec, int lStartIndex, int lEndIndex, String strBrightFieldFileName, String strDarkFieldFileName, String strCorrectedUnwarpFileSpec, String strTiltFileName)
        {
            if (ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("evsImageCorrection", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.evsImageCorrection(strCoeffFile, strProjectionFileSpec, lStartIndex, lEndIndex, strBrightFieldFileName, strDarkFieldFileName, strCorrectedUnwarpFileSpec, strTiltFileName);
        }
#endregion Public Methods
#region AxHost Overrides
        /// <summary>
        /// The order matters: the cookie needs an existing sink object, and it reaches the
        /// control's event interface through ocx, so the connection only succeeds once
        /// AttachInterfaces has set ocx.
        /// </summary>
        protected override void CreateSink()
        {
            // Create a new Event Multi~caster.
            try
            {
                // The multicaster keeps a reference to this wrapper so its event methods can call
                // the RaiseOn methods.
                eventMulticaster = new AxevsImageCorrectionEventMulticaster(this);
                // Any failure here is swallowed by the empty catch, leaving cookie null and no
                // events delivered, with no error shown to the host.
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(QuameNix._DEVSImageCorrectionEvents));
            }
            catch
            {
            }
        }
        protected override void DetachSink()
        {
            try
            {
                // If CreateSink never produced a cookie, this call fails and the empty catch
                // absorbs it, so detaching never throws to the host.
                cookie.Disconnect();
            }
            catch
            {
            }
        }
        protected override void AttachInterfaces()
        {
            try
            {
                // The cast fails if the hosted object does not implement the typed interface; the
                // empty catch then leaves ocx null, and every member throws
                // InvalidActiveXStateException.
                ocx = (QuameNix._DEVSImageCorrection) this.GetOcx();
            }
            catch
            {
            }
        }
#endregion AxHost Overrides
#region ConnectionPoint Event Trigger Methods
		/// <summary>
		/// Runs synchronously on whatever thread the multicaster was called on; when no handler is
		/// attached the event is dropped without error.
		/// </summary>
		internal void RaiseOnUpdateStatusMessage(Object sender, _DEVSImageCorrectionEvents_UpdateStatusMessageEvent e)
		{
			if (UpdateStatusMessage != null)
				UpdateStatusMessage(sender, e);
		}
		/// <summary>
		/// Example: the control reports 42, the multicaster builds an argument with lPercentDone
		/// 42, and each handler here receives this wrapper as sender and reads e.lPercentDone as
		/// 42.
		/// </summary>
		internal void RaiseOnUpdateCaptureProgress(Object sender, _DEVSImageCorrectionEvents_UpdateCaptureProgressEvent e)
		{
			if (UpdateCaptureProgress != null)
				UpdateCaptureProgress(sender, e);
		}
		/// <summary>
		/// This event carries no data, so handlers can read ReadyState to learn the new state.
		/// </summary>
		internal void RaiseOnReadyStateChange(Object sender, EventArgs e)
		{
			if (ReadyStateChange != null)
				ReadyStateChange(sender, e);
		}
#endregion ConnectionPoint Event Trigger Methods
#region Constructors
        /// <summary>
        /// Passes the CLSID without braces; the class attribute gives the same identifier in
        /// braces.
        /// </summary>
        public AxevsImageCorrection() : base("3b3a2f0d-ffbe-11d4-9741-000629431038")
        {
        }
#endregion Constructors
	}
}
namespace AxQuameNix
{
	#region Event Argument Classes
	/// <summary>
	/// Plain holder with a public field rather than an EventArgs subclass; statusMessage is an int
	/// passed through from the control, not text.
	/// </summary>
	public class _DEVSImageCorrectionEvents_UpdateStatusMessageEvent
	{
		public int statusMessage;
		public _DEVSImageCorrectionEvents_UpdateStatusMessageEvent(int statusMessage)
		{
			this.statusMessage = statusMessage;
		}
	}
	/// <summary>
	/// lPercentDone is copied as received; nothing here clamps it to 0 through 100.
	/// </summary>
	public class _DEVSImageCorrectionEvents_UpdateCaptureProgressEvent
	{
		public int lPercentDone;
		public _DEVSImageCorrectionEvents_UpdateCaptureProgressEvent(int lPercentDone)
		{
			this.lPercentDone = lPercentDone;
		}
	}
	#endregion Event Argument Classes
	#region Event Multi~caster Class
	/// <summary>
	/// Implements the control's COM event interface so the cookie can route calls here; each method
	/// turns raw values into an argument object and hands it to parent, with parent as sender.
	/// </summary>
	public class AxevsImageCorrectionEventMulticaster : QuameNix._DEVSImageCorrectionEvents
	{
		/// <summary>
		/// Set once in the constructor and never null-checked, so the multicaster must be built
		/// with a live wrapper, as CreateSink does.
		/// </summary>
		AxevsImageCorrection parent;
		public AxevsImageCorrectionEventMulticaster(AxevsImageCorrection parent)
		{
			this.parent = parent;
		}
		// This adapter method take the individual items from the underlying
		//  method's event argument and uses them to create and dispatch
		//  a custom event argument.
		public virtual void UpdateStatusMessage(int statusMessage)
		{
			// A new argument object is made for each call, so handlers may keep it without it
			// being overwritten by later events.
			_DEVSImageCorrectionEvents_UpdateStatusMessageEvent e = new _DEVSImageCorrectionEvents_UpdateStatusMessageEvent(statusMessage);
			parent.RaiseOnUpdateStatusMessage(parent, e);
		}
		public virtual void UpdateCaptureProgress(int lPercentDone)
		{
			_DEVSImageCorrectionEvents_UpdateCaptureProgressEvent e = new _DEVSImageCorrectionEvents_UpdateCaptureProgressEvent(lPercentDone);
			parent.RaiseOnUpdateCaptureProgress(parent, e);
		}
		public virtual void ReadyStateChange()
		{
			// A fresh EventArgs is created on each call even though it carries nothing.
			parent.RaiseOnReadyStateChange(parent, new System.EventArgs());
		}
	}
	#endregion Event Multi~caster Class
	#region Delegates
	/// <summary>
	/// The two handler delegates take the wrapper as sender and the typed argument object; they
	/// type the two data-carrying events declared on the wrapper.
	/// </summary>
	public delegate void _DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler(object sender, _DEVSImageCorrectionEvents_UpdateCaptureProgressEvent e);
	public delegate void _DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler(object sender, _DEVSImageCorrectionEvents_UpdateStatusMessageEvent e);
	#endregion Delegates
}
