namespace SHUTTER2444Lib
{
	using System;
	using System.Runtime.InteropServices;

	public partial interface _DShutter2444
	{
		/// <summary>
		/// -525 is the standard dispatch id of the stock ReadyState property.
		/// </summary>
		[DispId(-525)]
		int ReadyState { get; }
	}

	/// <summary>
	/// The .NET event of the shutter's event interface.
	/// </summary>
	[ComVisible(false)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComEventInterface(typeof(_DShutter2444Events), typeof(_DShutter2444Events_EventProvider))]
	public interface _DShutter2444Events_Event
	{
		event _DShutter2444Events_ReadyStateChangeEventHandler ReadyStateChange;
	}

	/// <summary>
	/// The shutter control's coclass interface.
	/// </summary>
	[ComImport, Guid("CAAF4AFB-FEEA-11D4-9741-000629431038"), CoClass(typeof(Shutter2444Class))]
	public interface Shutter2444 : _DShutter2444, _DShutter2444Events_Event
	{
	}

	public partial class Shutter2444Class
	{
		[DispId(-525)]
		public virtual extern int ReadyState { get; }

		public virtual extern event _DShutter2444Events_ReadyStateChangeEventHandler ReadyStateChange;
	}
}
