/*
 * Declares the camera control's properties by DispId, the .NET event interface that ties its
 * events to the source interface and an event provider, the coclass interface and class that
 * expose both, and the provider's event members. A property get or set on the interface or the
 * class becomes an IDispatch call carrying that property's DispId. The class's extern members are
 * bound to the component by the runtime, not by code here. Handlers subscribed through the
 * provider's explicit event members are handed to its add_ and remove_ methods.
 */
using System;
using System.Runtime.InteropServices;

namespace JalviLio
{
	/// <summary>
	/// Properties of the camera control, with the DispIds the wrapper declares for them.
	/// </summary>
	public partial interface _DEVS_FGT_Camera
	{
		/// <summary>
		/// -525 is the standard OLE DispId for the ready-state property, the counterpart of the
		/// ready-state change event. It has only a getter, so it cannot be assigned.
		/// </summary>
		[DispId(-525)]
		int ReadyState { get; }
		/// <summary>
		/// The DispIds here are neither contiguous nor all ascending: protocolTrigger is 39 and
		/// protocolDivider is 38, and evsSuccess at 76 comes before 72 to 75. Binding uses the
		/// number, not the declaration order, so a new property must use the DispId the component
		/// defines for it.
		/// </summary>
		[DispId(9)]
		int protocolViews { get; set; }
		[DispId(10)]
		int protocolKVP { get; set; }
		[DispId(11)]
		double protocolMA { get; set; }
		[DispId(12)]
		int protocolIntegrationTime { get; set; }
		[DispId(13)]
		int protocolMethod { get; set; }
		[DispId(14)]
		double protocolDetectorPosition { get; set; }
		[DispId(15)]
		double protocolObjectPosition { get; set; }
		[DispId(16)]
		int protocolBinMode { get; set; }
		[DispId(19)]
		double protocolDetectorSpacing { get; set; }
		[DispId(20)]
		double PixelSize { get; set; }
		[DispId(23)]
		double IncrementAngle { get; set; }
		[DispId(24)]
		double MagPosition { get; set; }
		[DispId(26)]
		int protocolHighUA { get; set; }
		[DispId(27)]
		int protocolLowUA { get; set; }
		/// <summary>
		/// Through IDispatch a bool travels as a VARIANT boolean, in which true is -1, so the
		/// component sees its own boolean form rather than 1 and 0.
		/// </summary>
		[DispId(28)]
		bool bScanBrightDarkFirst { get; set; }
		[DispId(29)]
		string sVFFTitle { get; set; }
		[DispId(30)]
		double BedPosition { get; set; }
		[DispId(32)]
		bool bCaptureDark { get; set; }
		[DispId(33)]
		bool bCaptureBright { get; set; }
		[DispId(34)]
		string sVFFSubject { get; set; }
		/// <summary>
		/// protocolBedInc is a float while the position, spacing and angle values are doubles.
		/// Assigning a double to it needs an explicit cast and drops any precision beyond single
		/// precision.
		/// </summary>
		[DispId(35)]
		float protocolBedInc { get; set; }
		[DispId(36)]
		int protocolBedNumPos { get; set; }
		[DispId(37)]
		bool bFluoroHasBeenRun { get; set; }
		[DispId(39)]
		int protocolTrigger { get; set; }
		[DispId(38)]
		int protocolDivider { get; set; }
		[DispId(40)]
		bool protocolbContinuousScan { get; set; }
		[DispId(41)]
		bool protocolbGating { get; set; }
		/// <summary>
		/// These evs properties have setters like the protocol values. Nothing here makes them
		/// read-only, so an assignment is sent to the component like any other property set.
		/// </summary>
		[DispId(76)]
		int evsSuccess { get; set; }
		[DispId(72)]
		int evsErrorSnappingImage { get; set; }
		[DispId(73)]
		int evsErrorNoPath { get; set; }
		[DispId(74)]
		int evsErrorBadNumFramesToCapture { get; set; }
		[DispId(75)]
		int evsErrorBadNumberFramesToAvg { get; set; }
		[DispId(77)]
		int methodPARKER { get; set; }
		[DispId(78)]
		int method360 { get; set; }
		[DispId(83)]
		int evsErrorNoTubeFile { get; set; }
		[DispId(84)]
		int evsErrorTubeFileCorrupt { get; set; }
		[DispId(85)]
		int evsErrorUnknownTube { get; set; }
		[DispId(86)]
		int evsErrorConnectingToController { get; set; }
		[DispId(87)]
		int FramesToAverage { get; set; }
		[DispId(88)]
		int triggerBREATHHOLD { get; set; }
		[DispId(89)]
		int triggerEDGE { get; set; }
		[DispId(90)]
		int triggerINTERNAL { get; set; }
		/// <summary>
		/// bAutomaticMode has DispId 118, which sits between MoveStagesToStartingPositions at 117
		/// and AL_MoveMagToPosition at 119 in the method declarations of this interface. Properties
		/// and methods share one DispId space, so a number used by one cannot be reused by the
		/// other.
		/// </summary>
		[DispId(118)]
		bool bAutomaticMode { get; set; }
	}

	/// <summary>
	/// The .NET events of the camera's event interface.
	/// </summary>
	[ComVisible(false)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComEventInterface(typeof(_DEVS_FGT_CameraEvents), typeof(_DEVS_FGT_CameraEvents_EventProvider))]
	public interface _DEVS_FGT_CameraEvents_Event
	{
		/// <summary>
		/// Each event pairs with the method of the same name on _DEVS_FGT_CameraEvents, and its
		/// delegate type must keep that method's parameter list. The ComEventInterface attribute
		/// above names both that source interface and the provider class that connects handlers.
		/// </summary>
		event _DEVS_FGT_CameraEvents_ReadyStateChangeEventHandler ReadyStateChange;
		event _DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler UpdateCaptureProgress;
		event _DEVS_FGT_CameraEvents_ScanFinishedEventHandler ScanFinished;
		event _DEVS_FGT_CameraEvents_DoorOpenedEventHandler DoorOpened;
		event _DEVS_FGT_CameraEvents_EventsDoEventHandler EventsDo;
		event _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler AL_RemoveVialFromScanner;
	}

	/// <summary>
	/// The camera control's coclass interface.
	/// </summary>
	[ComImport]
	[Guid("E150649E-D546-11D4-972B-000629431038")]
	[CoClass(typeof(TORBETOR_FGT_CameraClass))]
	public interface TORBETOR_FGT_Camera : _DEVS_FGT_Camera, _DEVS_FGT_CameraEvents_Event
	{
	}

	public partial class TORBETOR_FGT_CameraClass
	{
		/// <summary>
		/// These extern members repeat the interface's DispIds one for one. If a DispId changed on
		/// one side only, a call through the class and a call through the interface would reach
		/// different members of the component.
		/// </summary>
		[DispId(-525)]
		public virtual extern int ReadyState { get; }
		[DispId(9)]
		public virtual extern int protocolViews { get; set; }
		[DispId(10)]
		public virtual extern int protocolKVP { get; set; }
		[DispId(11)]
		public virtual extern double protocolMA { get; set; }
		[DispId(12)]
		public virtual extern int protocolIntegrationTime { get; set; }
		[DispId(13)]
		public virtual extern int protocolMethod { get; set; }
		[DispId(14)]
		public virtual extern double protocolDetectorPosition { get; set; }
		[DispId(15)]
		public virtual extern double protocolObjectPosition { get; set; }
		[DispId(16)]
		public virtual extern int protocolBinMode { get; set; }
		[DispId(19)]
		public virtual extern double protocolDetectorSpacing { get; set; }
		[DispId(20)]
		public virtual extern double PixelSize { get; set; }
		[DispId(23)]
		public virtual extern double IncrementAngle { get; set; }
		[DispId(24)]
		public virtual extern double MagPosition { get; set; }
		[DispId(26)]
		public virtual extern int protocolHighUA { get; set; }
		[DispId(27)]
		public virtual extern int protocolLowUA { get; set; }
		[DispId(28)]
		public virtual extern bool bScanBrightDarkFirst { get; set; }
		[DispId(29)]
		public virtual extern string sVFFTitle { get; set; }
		[DispId(30)]
		public virtual extern double BedPosition { get; set; }
		[DispId(32)]
		public virtual extern bool bCaptureDark { get; set; }
		[DispId(33)]
		public virtual extern bool bCaptureBright { get; set; }
		[DispId(34)]
		public virtual extern string sVFFSubject { get; set; }
		[DispId(35)]
		public virtual extern float protocolBedInc { get; set; }
		[DispId(36)]
		public virtual extern int protocolBedNumPos { get; set; }
		[DispId(37)]
		public virtual extern bool bFluoroHasBeenRun { get; set; }
		[DispId(39)]
		public virtual extern int protocolTrigger { get; set; }
		[DispId(38)]
		public virtual extern int protocolDivider { get; set; }
		[DispId(40)]
		public virtual extern bool protocolbContinuousScan { get; set; }
		[DispId(41)]
		public virtual extern bool protocolbGating { get; set; }
		[DispId(76)]
		public virtual extern int evsSuccess { get; set; }
		[DispId(72)]
		public virtual extern int evsErrorSnappingImage { get; set; }
		[DispId(73)]
		public virtual extern int evsErrorNoPath { get; set; }
		[DispId(74)]
		public virtual extern int evsErrorBadNumFramesToCapture { get; set; }
		[DispId(75)]
		public virtual extern int evsErrorBadNumberFramesToAvg { get; set; }
		[DispId(77)]
		public virtual extern int methodPARKER { get; set; }
		[DispId(78)]
		public virtual extern int method360 { get; set; }
		[DispId(83)]
		public virtual extern int evsErrorNoTubeFile { get; set; }
		[DispId(84)]
		public virtual extern int evsErrorTubeFileCorrupt { get; set; }
		[DispId(85)]
		public virtual extern int evsErrorUnknownTube { get; set; }
		[DispId(86)]
		public virtual extern int evsErrorConnectingToController { get; set; }
		[DispId(87)]
		public virtual extern int FramesToAverage { get; set; }
		[DispId(88)]
		public virtual extern int triggerBREATHHOLD { get; set; }
		[DispId(89)]
		public virtual extern int triggerEDGE { get; set; }
		[DispId(90)]
		public virtual extern int triggerINTERNAL { get; set; }
		[DispId(118)]
		public virtual extern bool bAutomaticMode { get; set; }
		/// <summary>
		/// The class's events use the same delegate types as _DEVS_FGT_CameraEvents_Event, so a
		/// handler written for the interface can also be attached through the class.
		/// </summary>
		public virtual extern event _DEVS_FGT_CameraEvents_ReadyStateChangeEventHandler ReadyStateChange;
		public virtual extern event _DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler UpdateCaptureProgress;
		public virtual extern event _DEVS_FGT_CameraEvents_ScanFinishedEventHandler ScanFinished;
		public virtual extern event _DEVS_FGT_CameraEvents_DoorOpenedEventHandler DoorOpened;
		public virtual extern event _DEVS_FGT_CameraEvents_EventsDoEventHandler EventsDo;
		public virtual extern event _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler AL_RemoveVialFromScanner;
	}

	/// <summary>
	/// The events of _DEVS_FGT_CameraEvents_Event, each kept by its add_ and remove_ method.
	/// </summary>
	sealed partial class _DEVS_FGT_CameraEvents_EventProvider
	{
		/// <summary>
		/// Each explicit implementation passes the handler unchanged to the provider's add_ or
		/// remove_ method for that event. All tracking of sinks and connections therefore happens
		/// in those methods, not in these accessors.
		/// </summary>
		event _DEVS_FGT_CameraEvents_ReadyStateChangeEventHandler _DEVS_FGT_CameraEvents_Event.ReadyStateChange { add { add_ReadyStateChange(value); } remove { remove_ReadyStateChange(value); } }
		event _DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler _DEVS_FGT_CameraEvents_Event.UpdateCaptureProgress { add { add_UpdateCaptureProgress(value); } remove { remove_UpdateCaptureProgress(value); } }
		event _DEVS_FGT_CameraEvents_ScanFinishedEventHandler _DEVS_FGT_CameraEvents_Event.ScanFinished { add { add_ScanFinished(value); } remove { remove_ScanFinished(value); } }
		event _DEVS_FGT_CameraEvents_DoorOpenedEventHandler _DEVS_FGT_CameraEvents_Event.DoorOpened { add { add_DoorOpened(value); } remove { remove_DoorOpened(value); } }
		event _DEVS_FGT_CameraEvents_EventsDoEventHandler _DEVS_FGT_CameraEvents_Event.EventsDo { add { add_EventsDo(value); } remove { remove_EventsDo(value); } }
		event _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler _DEVS_FGT_CameraEvents_Event.AL_RemoveVialFromScanner { add { add_AL_RemoveVialFromScanner(value); } remove { remove_AL_RemoveVialFromScanner(value); } }
	}
}
