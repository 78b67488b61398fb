/*
 * Wraps a COM ActiveX camera-and-stage control as a Windows Forms control, exposing its dispatch
 * properties, methods and events as ordinary .NET members. Every property accessor and public
 * method forwards to the ocx interface reference. Each one first throws
 * InvalidActiveXStateException while that reference is null, so nothing works until
 * AttachInterfaces has filled it. Events flow the other way: CreateSink connects a multicaster
 * object to the control's event interface through a connection-point cookie. The internal RaiseOn
 * methods fire the matching .NET events to whatever handlers are attached. DetachSink undoes that
 * connection, and all three hooks swallow their own exceptions.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxJalviLio
{
    /// <summary>
    /// The class ID in this attribute and the string passed to the base constructor below must stay
    /// identical, because both name the same control; edit them together.
    /// </summary>
    [AxHost.ClsidAttribute("{e15064a0-d546-11d4-972b-000629431038}")]
    [DesignTimeVisibleAttribute(true)]
    [DefaultEventAttribute("UpdateCaptureProgress")]
    public class AxEVS_FGT_Camera : ActiveX.AxContainer
    {
        /// <summary>
        /// Typed reference to the control's dispatch interface. It is null until AttachInterfaces
        /// succeeds and stays null if the cast there fails, which is why every public member checks
        /// it first.
        /// </summary>
        private JalviLio._DEVS_FGT_Camera ocx;
        /// <summary>
        /// Holds the sink object handed to the connection point in CreateSink; it is constructed
        /// with a reference to this wrapper, the class that holds the internal RaiseOn methods.
        /// </summary>
        private AxEVS_FGT_CameraEventMulticaster eventMulticaster;
        /// <summary>
        /// Represents the live event connection between ocx and the multicaster; DetachSink
        /// disconnects through it. It stays null when CreateSink fails before assigning it.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Passes the same class ID as the ClsidAttribute, written without braces; the body is
        /// empty because the interface and sink setup in this class is done in the overridden hooks
        /// at the end.
        /// </summary>
        public AxEVS_FGT_Camera() : base("e15064a0-d546-11d4-972b-000629431038")
        {
        }

        /// <summary>
        /// Dispatch ID -525 is the standard COM ID for the ReadyState stock property, so this binds
        /// to the control's ready-state value rather than to a custom member.
        /// </summary>
        [DispIdAttribute(-525)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int ReadyState
        {
            // Read-only: there is no setter, so code that assigns ReadyState does not compile.
            get
            {
                // Checking for null first turns what would be a NullReferenceException into
                // InvalidActiveXStateException naming the member and the PropertyGet kind, so
                // reading ReadyState before attachment fails with a message that says which member
                // was touched too early.
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ReadyState", AxHost.ActiveXInvokeKind.PropertyGet);
                // The value comes from the control on each read; nothing is cached here, so two
                // reads can differ when the control changes state between them.
                return this.ocx.ReadyState;
            }

        }

        /// <summary>
        /// Hidden keeps the designer from writing this value into generated initialization code;
        /// reading it there before the control exists would throw from the getter below.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(9)]
        public virtual int protocolViews
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolViews", AxHost.ActiveXInvokeKind.PropertyGet);
                // Returns whatever int the control holds; no translation, default or range check
                // is applied in this wrapper.
                return this.ocx.protocolViews;
            }
            // The setter repeats the null check but reports PropertySet, so the exception shows
            // whether a read or a write came too early.
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolViews", AxHost.ActiveXInvokeKind.PropertySet);
                // The value goes straight to the control; any range or validity rule for it is
                // applied, if at all, by the control, not here.
                this.ocx.protocolViews = value;
            }
        }

        /// <summary>
        /// Each property repeats its own name as a string literal inside the exception; when
        /// renaming one, change that literal too, or error messages will show the old name.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(10)]
        public virtual int protocolKVP
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolKVP", AxHost.ActiveXInvokeKind.PropertyGet);
                // Worked case: reading protocolKVP before AttachInterfaces has run finds ocx null
                // and throws InvalidActiveXStateException("protocolKVP", PropertyGet) instead of
                // returning 0.
                return this.ocx.protocolKVP;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolKVP", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolKVP = value;
            }
        }

        /// <summary>
        /// Unlike the neighbouring int properties this one is a double, so fractional values pass
        /// through to the control without rounding.
        /// </summary>
        [DispIdAttribute(11)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual double protocolMA
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolMA", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolMA;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolMA", AxHost.ActiveXInvokeKind.PropertySet);
                // No rounding or clamping happens on the way in; the double is handed over as
                // given.
                this.ocx.protocolMA = value;
            }
        }

        /// <summary>
        /// Declared int, so a caller holding a double must convert it explicitly before assigning;
        /// C# has no implicit double-to-int conversion.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(12)]
        public virtual int protocolIntegrationTime
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolIntegrationTime", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolIntegrationTime;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolIntegrationTime", AxHost.ActiveXInvokeKind.PropertySet);
                // Assigning here takes effect on the control immediately; the wrapper keeps no
                // pending copy that would need flushing later.
                this.ocx.protocolIntegrationTime = value;
            }
        }

        /// <summary>
        /// Plain int pass-through at dispatch ID 13; the wrapper attaches no meaning to particular
        /// values.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(13)]
        public virtual int protocolMethod
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolMethod", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolMethod;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolMethod", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolMethod = value;
            }
        }

        /// <summary>
        /// Double-valued position handed to and from the control as is; the wrapper applies no unit
        /// conversion or limit.
        /// </summary>
        [DispIdAttribute(14)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual double protocolDetectorPosition
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolDetectorPosition", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolDetectorPosition;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolDetectorPosition", AxHost.ActiveXInvokeKind.PropertySet);
                // Because the setter is virtual, a subclass can add validation here, but its
                // override must keep the null check or call the base setter to preserve the
                // InvalidActiveXStateException behaviour.
                this.ocx.protocolDetectorPosition = value;
            }
        }

        /// <summary>
        /// Another double pass-through; this wrapper does not relate it to
        /// protocolDetectorPosition, so each must be set on its own.
        /// </summary>
        [DispIdAttribute(15)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual double protocolObjectPosition
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolObjectPosition", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolObjectPosition;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolObjectPosition", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolObjectPosition = value;
            }
        }

        /// <summary>
        /// Int-valued mode passed straight through at dispatch ID 16.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(16)]
        public virtual int protocolBinMode
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolBinMode", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolBinMode;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolBinMode", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolBinMode = value;
            }
        }

        /// <summary>
        /// Double pass-through at dispatch ID 19; the declaration order of properties has no
        /// effect, since each binds by its own ID.
        /// </summary>
        [DispIdAttribute(19)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual double protocolDetectorSpacing
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolDetectorSpacing", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolDetectorSpacing;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolDetectorSpacing", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolDetectorSpacing = value;
            }
        }

        /// <summary>
        /// Double read from and written to the control unchanged, at dispatch ID 20.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(20)]
        public virtual double PixelSize
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("PixelSize", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.PixelSize;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("PixelSize", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.PixelSize = value;
            }
        }

        /// <summary>
        /// Double pass-through; no units are fixed or converted in this wrapper.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(23)]
        public virtual double IncrementAngle
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IncrementAngle", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.IncrementAngle;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IncrementAngle", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.IncrementAngle = value;
            }
        }

        /// <summary>
        /// This property only stores a value on the control; AL_MoveMagToPosition further down is a
        /// separate method call with its own status code, and this wrapper does not link the two.
        /// </summary>
        [DispIdAttribute(24)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual double MagPosition
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MagPosition", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.MagPosition;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MagPosition", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.MagPosition = value;
            }
        }

        /// <summary>
        /// Int pass-through; the wrapper does not check it against protocolLowUA, so the two values
        /// are set independently and their ordering is not enforced here.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(26)]
        public virtual int protocolHighUA
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolHighUA", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolHighUA;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolHighUA", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolHighUA = value;
            }
        }

        /// <summary>
        /// Like protocolHighUA, this is written without any comparison to its partner; setting low
        /// above high is not rejected in this wrapper.
        /// </summary>
        [DispIdAttribute(27)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int protocolLowUA
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolLowUA", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolLowUA;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolLowUA", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolLowUA = value;
            }
        }

        /// <summary>
        /// Bool flag forwarded to and from the control unchanged.
        /// </summary>
        [DispIdAttribute(28)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual bool bScanBrightDarkFirst
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bScanBrightDarkFirst", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.bScanBrightDarkFirst;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bScanBrightDarkFirst", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.bScanBrightDarkFirst = value;
            }
        }

        /// <summary>
        /// A null string is forwarded as null; the wrapper does not substitute an empty string or
        /// trim the value.
        /// </summary>
        [DispIdAttribute(29)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual string sVFFTitle
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("sVFFTitle", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.sVFFTitle;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("sVFFTitle", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.sVFFTitle = value;
            }
        }

        /// <summary>
        /// Double pass-through at dispatch ID 30; it is separate from protocolBedInc and
        /// protocolBedNumPos, which this code does not combine.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(30)]
        public virtual double BedPosition
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("BedPosition", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.BedPosition;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("BedPosition", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.BedPosition = value;
            }
        }

        /// <summary>
        /// Set independently of bCaptureBright; the wrapper does not stop both from being false or
        /// both true.
        /// </summary>
        [DispIdAttribute(32)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual bool bCaptureDark
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bCaptureDark", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.bCaptureDark;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bCaptureDark", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.bCaptureDark = value;
            }
        }

        /// <summary>
        /// Bool flag at dispatch ID 33, forwarded unchanged in both directions.
        /// </summary>
        [DispIdAttribute(33)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual bool bCaptureBright
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bCaptureBright", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.bCaptureBright;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bCaptureBright", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.bCaptureBright = value;
            }
        }

        /// <summary>
        /// String pass-through like sVFFTitle; null and empty values reach the control as given.
        /// </summary>
        [DispIdAttribute(34)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual string sVFFSubject
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("sVFFSubject", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.sVFFSubject;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("sVFFSubject", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.sVFFSubject = value;
            }
        }

        /// <summary>
        /// Declared float, unlike the double positions, so a double must be cast explicitly and
        /// loses precision beyond about seven significant digits: 0.123456789 becomes roughly
        /// 0.1234568.
        /// </summary>
        [DispIdAttribute(35)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual float protocolBedInc
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolBedInc", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolBedInc;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolBedInc", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolBedInc = value;
            }
        }

        /// <summary>
        /// Int count passed straight through; zero or negative values are not rejected in this
        /// wrapper.
        /// </summary>
        [DispIdAttribute(36)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int protocolBedNumPos
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolBedNumPos", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolBedNumPos;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolBedNumPos", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolBedNumPos = value;
            }
        }

        /// <summary>
        /// Settable by the caller as well as readable; the Fluoro method below does not touch this
        /// property in the wrapper, so any update to it comes from the control or from caller code.
        /// </summary>
        [DispIdAttribute(37)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual bool bFluoroHasBeenRun
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bFluoroHasBeenRun", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.bFluoroHasBeenRun;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bFluoroHasBeenRun", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.bFluoroHasBeenRun = value;
            }
        }

        /// <summary>
        /// Dispatch ID 39 is declared before 38 below; that is harmless, because binding uses the
        /// number, not the position in the class.
        /// </summary>
        [DispIdAttribute(39)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int protocolTrigger
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolTrigger", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolTrigger;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolTrigger", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolTrigger = value;
            }
        }

        /// <summary>
        /// Int pass-through at dispatch ID 38.
        /// </summary>
        [DispIdAttribute(38)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int protocolDivider
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolDivider", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolDivider;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolDivider", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolDivider = value;
            }
        }

        /// <summary>
        /// Bool flag forwarded to the control at dispatch ID 40.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(40)]
        public virtual bool protocolbContinuousScan
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolbContinuousScan", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolbContinuousScan;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolbContinuousScan", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolbContinuousScan = value;
            }
        }

        /// <summary>
        /// Bool flag forwarded to the control at dispatch ID 41.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(41)]
        public virtual bool protocolbGating
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolbGating", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.protocolbGating;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("protocolbGating", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.protocolbGating = value;
            }
        }

        /// <summary>
        /// Status codes returned by the methods should be compared with this value read at run
        /// time, not with a hard-coded number, so the comparison stays right whatever number the
        /// control holds.
        /// </summary>
        [DispIdAttribute(76)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int evsSuccess
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsSuccess", AxHost.ActiveXInvokeKind.PropertyGet);
                // Reading it needs the control attached like any other property, so status checks
                // written after a method call will themselves throw if ocx is null.
                return this.ocx.evsSuccess;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsSuccess", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsSuccess = value;
            }
        }

        /// <summary>
        /// One of the control's status code values, exposed as a readable and writable int; the
        /// wrapper does not map codes to exceptions.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(72)]
        public virtual int evsErrorSnappingImage
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorSnappingImage", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorSnappingImage;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorSnappingImage", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorSnappingImage = value;
            }
        }

        /// <summary>
        /// Code the existing note on SetScanDirectory refers to for a missing path; it is read from
        /// the control like the other codes.
        /// </summary>
        [DispIdAttribute(73)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int evsErrorNoPath
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorNoPath", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorNoPath;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorNoPath", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorNoPath = value;
            }
        }

        /// <summary>
        /// Another status code value read from the control; this wrapper raises no exception for
        /// it, so callers must compare return values themselves.
        /// </summary>
        [DispIdAttribute(74)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int evsErrorBadNumFramesToCapture
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorBadNumFramesToCapture", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorBadNumFramesToCapture;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorBadNumFramesToCapture", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorBadNumFramesToCapture = value;
            }
        }

        /// <summary>
        /// Status code read from the control; the wrapper does not relate it to FramesToAverage, so
        /// a bad value there is reported only through what the control returns.
        /// </summary>
        [DispIdAttribute(75)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int evsErrorBadNumberFramesToAvg
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorBadNumberFramesToAvg", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorBadNumberFramesToAvg;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorBadNumberFramesToAvg", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorBadNumberFramesToAvg = value;
            }
        }

        /// <summary>
        /// Int value read from the control at dispatch ID 77; the wrapper gives it no meaning
        /// beyond the number.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(77)]
        public virtual int methodPARKER
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("methodPARKER", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.methodPARKER;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("methodPARKER", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.methodPARKER = value;
            }
        }

        /// <summary>
        /// Int value at dispatch ID 78, passed through unchanged.
        /// </summary>
        [DispIdAttribute(78)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int method360
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("method360", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.method360;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("method360", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.method360 = value;
            }
        }

        /// <summary>
        /// Status code exposed by the control for tube-file problems; compare return values against
        /// it after reading it at run time.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(83)]
        public virtual int evsErrorNoTubeFile
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorNoTubeFile", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorNoTubeFile;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorNoTubeFile", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorNoTubeFile = value;
            }
        }

        /// <summary>
        /// Status code read from the control; like the others it has a setter, and writing it
        /// changes the value later reads return.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(84)]
        public virtual int evsErrorTubeFileCorrupt
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorTubeFileCorrupt", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorTubeFileCorrupt;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorTubeFileCorrupt", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorTubeFileCorrupt = value;
            }
        }

        /// <summary>
        /// Status code value at dispatch ID 85, forwarded unchanged.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(85)]
        public virtual int evsErrorUnknownTube
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorUnknownTube", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorUnknownTube;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorUnknownTube", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorUnknownTube = value;
            }
        }

        /// <summary>
        /// Status code at dispatch ID 86; the wrapper performs no connection of its own, so this
        /// code can only come back from the control.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(86)]
        public virtual int evsErrorConnectingToController
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorConnectingToController", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.evsErrorConnectingToController;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("evsErrorConnectingToController", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.evsErrorConnectingToController = value;
            }
        }

        /// <summary>
        /// Int count handed to the control; zero or negative values are not rejected in this
        /// wrapper.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(87)]
        public virtual int FramesToAverage
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("FramesToAverage", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.FramesToAverage;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("FramesToAverage", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.FramesToAverage = value;
            }
        }

        /// <summary>
        /// Int value at dispatch ID 88, read and written like the other trigger values.
        /// </summary>
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        [DispIdAttribute(88)]
        public virtual int triggerBREATHHOLD
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("triggerBREATHHOLD", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.triggerBREATHHOLD;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("triggerBREATHHOLD", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.triggerBREATHHOLD = value;
            }
        }

        /// <summary>
        /// Int value at dispatch ID 89, forwarded unchanged.
        /// </summary>
        [DispIdAttribute(89)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int triggerEDGE
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("triggerEDGE", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.triggerEDGE;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("triggerEDGE", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.triggerEDGE = value;
            }
        }

        /// <summary>
        /// Int value at dispatch ID 90; the wrapper does not tie it to protocolTrigger.
        /// </summary>
        [DispIdAttribute(90)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual int triggerINTERNAL
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("triggerINTERNAL", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.triggerINTERNAL;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("triggerINTERNAL", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.triggerINTERNAL = value;
            }
        }

        /// <summary>
        /// Bool flag at dispatch ID 118, forwarded unchanged in both directions.
        /// </summary>
        [DispIdAttribute(118)]
        [DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)]
        public virtual bool bAutomaticMode
        {
            get
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bAutomaticMode", AxHost.ActiveXInvokeKind.PropertyGet);
                return this.ocx.bAutomaticMode;
            }
            set
            {
                if (this.ocx == null)
                    throw new AxHost.InvalidActiveXStateException("bAutomaticMode", AxHost.ActiveXInvokeKind.PropertySet);
                this.ocx.bAutomaticMode = value;
            }
        }

        // Events
        public event _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler AL_RemoveVialFromScanner;
        /// <summary>
        /// Declared with the plain EventHandler type, so handlers receive EventArgs carrying no
        /// data from the control.
        /// </summary>
        public event System.EventHandler EventsDo;
        /// <summary>
        /// Also a plain EventHandler event, with no payload beyond the sender.
        /// </summary>
        public event System.EventHandler DoorOpened;
        /// <summary>
        /// Uses its own handler type, so handlers receive an event object that RaiseOnScanFinished
        /// passes through unchanged.
        /// </summary>
        public event _DEVS_FGT_CameraEvents_ScanFinishedEventHandler ScanFinished;
        /// <summary>
        /// Default event of the class per the DefaultEventAttribute; it carries its own
        /// event-object type.
        /// </summary>
        public event _DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler UpdateCaptureProgress;
        /// <summary>
        /// Plain EventHandler event raised by RaiseOnReadyStateChange; the new state is read
        /// through the ReadyState property.
        /// </summary>
        public event System.EventHandler ReadyStateChange;

        // Methods
        public virtual int CheckErrors()
        {
            // The integer returned by this and the other methods is the control's status code. It
            // should be compared with evsSuccess and the evsError properties.
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("CheckErrors", AxHost.ActiveXInvokeKind.MethodInvoke);
            // The status code is returned as is; the wrapper never turns a non-success code into
            // an exception.
            return this.ocx.CheckErrors();
        }

        /// <summary>
        /// Forwards to the control and returns its status code; the wrapper does not set
        /// bFluoroHasBeenRun around the call.
        /// </summary>
        public virtual int Fluoro()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("Fluoro", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.Fluoro();
        }

        /// <summary>
        /// No arguments are sent; the wrapper returns whatever code the control gives back.
        /// </summary>
        public virtual int AL_HomeAndMoveElevationToPosition()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("AL_HomeAndMoveElevationToPosition", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.AL_HomeAndMoveElevationToPosition();
        }

        /// <summary>
        /// The elevation value is passed through without a range check; limits, if any, are applied
        /// by the control.
        /// </summary>
        public virtual int AL_MoveElevationToPosition(double dElevation)
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("AL_MoveElevationToPosition", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.AL_MoveElevationToPosition(dElevation);
        }

        /// <summary>
        /// The position is forwarded unchanged; MagPosition is not updated by this wrapper after
        /// the call.
        /// </summary>
        public virtual int AL_MoveMagToPosition(double dPositionOfMag)
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("AL_MoveMagToPosition", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.AL_MoveMagToPosition(dPositionOfMag);
        }

        /// <summary>
        /// Forwards with no arguments; any preconditions such as prior homing are not checked here.
        /// </summary>
        public virtual int MoveStagesToStartingPositions()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("MoveStagesToStartingPositions", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.MoveStagesToStartingPositions();
        }

        /// <summary>
        /// Returns the control's status code; the separate per-stage Home methods below are not
        /// called from here.
        /// </summary>
        public virtual int HomeStages()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeStages", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeStages();
        }

        /// <summary>
        /// Only forwards the call; the wrapper keeps ocx afterwards, so later calls still reach the
        /// same interface reference.
        /// </summary>
        public virtual int QuitProgram()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("QuitProgram", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.QuitProgram();
        }

        /// <summary>
        /// Whether Scan returns before the scan completes depends on the control; the wrapper adds
        /// no waiting and raises no event itself.
        /// </summary>
        public virtual int Scan()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("Scan", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.Scan();
        }

        /// <summary>
        /// The directory string is passed through as it is, and null or invalid paths are not
        /// checked here. evsErrorNoPath is the control's code for a missing path.
        /// </summary>
        public virtual int SetScanDirectory(string strScanDir)
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("SetScanDirectory", AxHost.ActiveXInvokeKind.MethodInvoke);
            // Returns the control's status code for the directory change.
            return this.ocx.SetScanDirectory(strScanDir);
        }

        /// <summary>
        /// The stages' homing methods come in pairs, one per direction; each pair member is a
        /// separate call and neither is invoked by the other.
        /// </summary>
        public virtual int HomeTheCentringStageLeft()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheCentringStageLeft", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheCentringStageLeft();
        }

        public virtual int HomeTheCentringStageRight()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheCentringStageRight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheCentringStageRight();
        }

        /// <summary>
        /// Forwards with no arguments and returns the control's status code.
        /// </summary>
        public virtual int HomeTheElevationStageLeft()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheElevationStageLeft", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheElevationStageLeft();
        }

        public virtual int HomeTheElevationStageRight()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheElevationStageRight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheElevationStageRight();
        }

        /// <summary>
        /// Forwards with no arguments and returns the control's status code.
        /// </summary>
        public virtual int HomeTheBedStageLeft()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheBedStageLeft", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheBedStageLeft();
        }

        public virtual int HomeTheBedStageRight()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheBedStageRight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheBedStageRight();
        }

        /// <summary>
        /// Forwards with no arguments and returns the control's status code.
        /// </summary>
        public virtual int HomeTheMagnificationStageLeft()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheMagnificationStageLeft", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheMagnificationStageLeft();
        }

        public virtual int HomeTheMagnificationStageRight()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheMagnificationStageRight", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheMagnificationStageRight();
        }

        /// <summary>
        /// Rotation homing is paired as CCW and CW rather than Left and Right; both forward with no
        /// arguments.
        /// </summary>
        public virtual int HomeTheRotationStageCCW()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheRotationStageCCW", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheRotationStageCCW();
        }

        public virtual int HomeTheRotationStageCW()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("HomeTheRotationStageCW", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.HomeTheRotationStageCW();
        }

        /// <summary>
        /// Returns nothing, so unlike the int methods there is no status code to compare with
        /// evsSuccess; CheckErrors is the shown call that returns one.
        /// </summary>
        public virtual void SetProtocolBoneHU(int lBoneHU)
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("SetProtocolBoneHU", AxHost.ActiveXInvokeKind.MethodInvoke);
            this.ocx.SetProtocolBoneHU(lBoneHU);
        }

        /// <summary>
        /// The float is forwarded unchanged; no status is returned.
        /// </summary>
        public virtual void SetProtocolWater(float fWater)
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("SetProtocolWater", AxHost.ActiveXInvokeKind.MethodInvoke);
            this.ocx.SetProtocolWater(fWater);
        }

        /// <summary>
        /// The float is forwarded unchanged; no status is returned.
        /// </summary>
        public virtual void SetProtocolAir(float fAir)
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("SetProtocolAir", AxHost.ActiveXInvokeKind.MethodInvoke);
            this.ocx.SetProtocolAir(fAir);
        }

        /// <summary>
        /// Returns a measurement, not a status code, so it must not be compared with evsSuccess or
        /// the error codes.
        /// </summary>
        public virtual double GetHalfDetectorWidth()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("GetHalfDetectorWidth", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.GetHalfDetectorWidth();
        }

        /// <summary>
        /// Returns a status code like Scan; the wrapper does not track whether a scan is running.
        /// </summary>
        public virtual int StopScanning()
        {
            if (this.ocx == null)
                throw new AxHost.InvalidActiveXStateException("StopScanning", AxHost.ActiveXInvokeKind.MethodInvoke);
            return this.ocx.StopScanning();
        }

        // Infrastructure code
        protected override void CreateSink()
        {
            // Any exception here is swallowed, so a failure leaves the events silent rather than
            // stopping the control from loading.
            try
            {
                // Created before the cookie, so if the connection below fails the multicaster
                // stays assigned but unconnected.
                this.eventMulticaster = new AxEVS_FGT_CameraEventMulticaster(this);
                // Connects the multicaster to ocx for the _DEVS_FGT_CameraEvents interface; ocx
                // must already be set by AttachInterfaces, otherwise this throws, the catch hides
                // it, and cookie stays null.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(JalviLio._DEVS_FGT_CameraEvents));
            }
            catch { }
        }

        /// <summary>
        /// Ends the event connection made by CreateSink; errors are swallowed so teardown
        /// continues.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                // If CreateSink failed and cookie is null, the resulting exception is caught here
                // and nothing is disconnected.
                this.cookie.Disconnect();
            }
            catch { }
        }

        /// <summary>
        /// Fills ocx from the underlying object; every public member depends on this having
        /// succeeded.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // The cast throws if the object does not implement _DEVS_FGT_Camera; the catch
                // leaves ocx null, so later member calls throw InvalidActiveXStateException.
                this.ocx = (JalviLio._DEVS_FGT_Camera)GetOcx();
            }
            catch { }
        }

        /// <summary>
        /// Internal so that code in this assembly can raise the event; nothing in this class calls
        /// it.
        /// </summary>
        internal void RaiseOnAL_RemoveVialFromScanner(object sender, _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEvent e)
        {
            // Does nothing when no handler is attached; the sender and event object are passed on
            // unchanged.
            if (AL_RemoveVialFromScanner != null)
                AL_RemoveVialFromScanner(sender, e);
        }

        internal void RaiseOnEventsDo(object sender, System.EventArgs e)
        {
            // Does nothing when no handler is attached; otherwise every subscribed handler
            // receives the given sender and EventArgs.
            if (this.EventsDo != null)
                EventsDo(sender, e);
        }

        internal void RaiseOnDoorOpened(object sender, System.EventArgs e)
        {
            // Does nothing when no handler is attached; otherwise handlers get the sender and
            // EventArgs as passed in.
            if (this.DoorOpened != null)
                DoorOpened(sender, e);
        }

        internal void RaiseOnScanFinished(object sender, _DEVS_FGT_CameraEvents_ScanFinishedEvent e)
        {
            // Does nothing when no handler is attached; the ScanFinished event object is handed on
            // unchanged.
            if (ScanFinished != null)
                ScanFinished(sender, e);
        }

        internal void RaiseOnUpdateCaptureProgress(object sender, _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent e)
        {
            // Does nothing when no handler is attached; progress event objects are forwarded as
            // received.
            if (UpdateCaptureProgress != null)
                UpdateCaptureProgress(sender, e);
        }

        internal void RaiseOnReadyStateChange(object sender, System.EventArgs e)
        {
            // Does nothing when no handler is attached; handlers that need the new state read the
            // ReadyState property.
            if (this.ReadyStateChange != null)
                ReadyStateChange(sender, e);
        }
    }
}
