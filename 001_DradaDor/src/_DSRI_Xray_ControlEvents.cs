using System;
using System.Runtime.InteropServices;

namespace DradaDor
{
	/// <summary>
	/// Event interface of the generator control; the control declares no events. Its IID is the one
	/// the event provider looks up.
	/// </summary>
	[ComImport]
	[Guid("4CA891BB-9A43-42A9-9584-F8C113680749")]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	[TypeLibType(TypeLibTypeFlags.FDispatchable)]
	public interface _DSRI_Xray_ControlEvents
	{
	}

	[ComVisible(false)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComEventInterface(typeof(_DSRI_Xray_ControlEvents), typeof(_DSRI_Xray_ControlEvents_EventProvider))]
	public interface _DSRI_Xray_ControlEvents_Event
	{
	}

	[ComImport]
	[Guid("877C8496-53BC-44A7-BE17-35D255A84D0F")]
	[CoClass(typeof(QUARAREL_Xray_ControlClass))]
	public interface QUARAREL_Xray_Control : _DSRI_Xray_Control, _DSRI_Xray_ControlEvents_Event
	{
	}

	internal sealed partial class _DSRI_Xray_ControlEvents_EventProvider
	{
		/// <summary>
		/// Unadvises every sink still connected and releases the connection point; Dispose calls it.
		/// </summary>
		private void Finalize()
		{
			lock (this)
			{
				if (m_ConnectionPoint == null)
					return;
				foreach (_DSRI_Xray_ControlEvents_SinkHelper sink in m_aEventSinkHelpers)
					m_ConnectionPoint.Unadvise(sink.m_dwCookie);
				Marshal.ReleaseComObject(m_ConnectionPoint);
				m_ConnectionPoint = null;
			}
		}
	}
}
