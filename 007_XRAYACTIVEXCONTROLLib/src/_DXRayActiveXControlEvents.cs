using System;
using System.Runtime.InteropServices;

namespace XRAYACTIVEXCONTROLLib
{
	/// <summary>
	/// Event interface of the X-ray and motor control; the control declares no events. Its IID is
	/// the one the event provider looks up.
	/// </summary>
	[ComImport]
	[Guid("7FD23B6C-D2C0-11D4-BD0F-00D0B7E139D3")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DXRayActiveXControlEvents
	{
	}

	[ComVisible(false)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComEventInterface(typeof(_DXRayActiveXControlEvents), typeof(_DXRayActiveXControlEvents_EventProvider))]
	public interface _DXRayActiveXControlEvents_Event
	{
	}

	/// <summary>
	/// The control's coclass interface.
	/// </summary>
	[ComImport]
	[Guid("7FD23B6B-D2C0-11D4-BD0F-00D0B7E139D3")]
	[CoClass(typeof(XRayActiveXControlClass))]
	public interface XRayActiveXControl : _DXRayActiveXControl, _DXRayActiveXControlEvents_Event
	{
	}
}
