/*
 * Declares the image correction control's properties by DispId, its .NET events, the coclass
 * interface and class that combine them, and the event provider's event members and teardown.
 * Handlers added through the events go to the provider's add_ methods. Finalize later unadvises
 * every sink the provider still holds and releases its connection point.
 */
using System;
using System.Runtime.InteropServices;

namespace QuameNix
{
	/// <summary>
	/// Properties of the image correction control, with the DispIds the wrapper declares for them.
	/// </summary>
	public partial interface _DEVSImageCorrection
	{
		[DispId(-525)]
		int ReadyState { get; }
		/// <summary>
		/// evsCropFile is declared first but has DispId 13. Numbers 14 to 16 are not used here, and
		/// member order does not affect binding.
		/// </summary>
		[DispId(13)]
		String evsCropFile { get; set; }
		/// <summary>
		/// bStripMean is an int, while most other b-prefixed members are sbyte, so values written
		/// to it are not limited to the sbyte range of -128 to 127.
		/// </summary>
		[DispId(1)]
		int bStripMean { get; set; }
		[DispId(2)]
		String sTransformFileName { get; set; }
		/// <summary>
		/// The sbyte members reach the component as one-byte signed integers, not as VARIANT
		/// booleans. Callers assign numbers to them, and a C# bool needs an explicit conversion
		/// first.
		/// </summary>
		[DispId(3)]
		sbyte bMultiBrights { get; set; }
		[DispId(4)]
		double dAcqAngle { get; set; }
		[DispId(5)]
		double dMultiBrightAngle { get; set; }
		[DispId(6)]
		int lLargestMultiBrightIndex { get; set; }
		[DispId(7)]
		sbyte bUsePreDark { get; set; }
		[DispId(8)]
		sbyte bHighEndOutliers { get; set; }
		[DispId(9)]
		sbyte bLowEndOutliers { get; set; }
		[DispId(10)]
		float fCentreOfRotation { get; set; }
		[DispId(11)]
		sbyte bNeighbourCorrection { get; set; }
		[DispId(12)]
		String sProjCorrOutputFile { get; set; }
		/// <summary>
		/// iLogForProjCorr is a short, so a caller holding a larger integer must cast it down.
		/// Values outside -32768 to 32767 wrap when cast.
		/// </summary>
		[DispId(17)]
		short iLogForProjCorr { get; set; }
		[DispId(18)]
		sbyte bCOR { get; set; }
	}

	/// <summary>
	/// The .NET events of the control's event interface.
	/// </summary>
	[ComVisible(false)]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ComEventInterface(typeof(_DEVSImageCorrectionEvents), typeof(_DEVSImageCorrectionEvents_EventProvider))]
	public interface _DEVSImageCorrectionEvents_Event
	{
		event _DEVSImageCorrectionEvents_ReadyStateChangeEventHandler ReadyStateChange;
		event _DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler UpdateCaptureProgress;
		event _DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler UpdateStatusMessage;
	}

	/// <summary>
	/// The image correction control's coclass interface.
	/// </summary>
	[ComImport]
	[Guid("3B3A2F0B-FFBE-11D4-9741-000629431038")]
	[CoClass(typeof(torbetorImageCorrectionClass))]
	public interface torbetorImageCorrection : _DEVSImageCorrection, _DEVSImageCorrectionEvents_Event
	{
	}

	public partial class torbetorImageCorrectionClass
	{
		[DispId(-525)]
		public virtual extern int ReadyState { get; }
		[DispId(13)]
		public virtual extern String evsCropFile { get; set; }
		[DispId(1)]
		public virtual extern int bStripMean { get; set; }
		[DispId(2)]
		public virtual extern String sTransformFileName { get; set; }
		[DispId(3)]
		public virtual extern sbyte bMultiBrights { get; set; }
		[DispId(4)]
		public virtual extern double dAcqAngle { get; set; }
		[DispId(5)]
		public virtual extern double dMultiBrightAngle { get; set; }
		[DispId(6)]
		public virtual extern int lLargestMultiBrightIndex { get; set; }
		[DispId(7)]
		public virtual extern sbyte bUsePreDark { get; set; }
		[DispId(8)]
		public virtual extern sbyte bHighEndOutliers { get; set; }
		[DispId(9)]
		public virtual extern sbyte bLowEndOutliers { get; set; }
		[DispId(10)]
		public virtual extern float fCentreOfRotation { get; set; }
		[DispId(11)]
		public virtual extern sbyte bNeighbourCorrection { get; set; }
		[DispId(12)]
		public virtual extern String sProjCorrOutputFile { get; set; }
		[DispId(17)]
		public virtual extern short iLogForProjCorr { get; set; }
		[DispId(18)]
		public virtual extern sbyte bCOR { get; set; }
		public virtual extern event _DEVSImageCorrectionEvents_ReadyStateChangeEventHandler ReadyStateChange;
		public virtual extern event _DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler UpdateCaptureProgress;
		public virtual extern event _DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler UpdateStatusMessage;
	}

	internal sealed partial class _DEVSImageCorrectionEvents_EventProvider
	{
		event _DEVSImageCorrectionEvents_ReadyStateChangeEventHandler _DEVSImageCorrectionEvents_Event.ReadyStateChange { add { add_ReadyStateChange(value); } remove { remove_ReadyStateChange(value); } }
		event _DEVSImageCorrectionEvents_UpdateCaptureProgressEventHandler _DEVSImageCorrectionEvents_Event.UpdateCaptureProgress { add { add_UpdateCaptureProgress(value); } remove { remove_UpdateCaptureProgress(value); } }
		event _DEVSImageCorrectionEvents_UpdateStatusMessageEventHandler _DEVSImageCorrectionEvents_Event.UpdateStatusMessage { add { add_UpdateStatusMessage(value); } remove { remove_UpdateStatusMessage(value); } }

		/// <summary>
		/// Unadvises every sink still connected and releases the connection point; Dispose calls it.
		/// </summary>
		private void Finalize()
		{
			// Locking the provider instance keeps this teardown from interleaving with any other
			// code that locks the same instance.
			lock (this)
			{
				// After the first complete run the field is null, so a repeated call returns here
				// without unadvising any sink a second time.
				if (m_ConnectionPoint == null)
					return;
				// Each sink is unadvised with the cookie it holds from being advised. The sink
				// list itself is not cleared here.
				foreach (_DEVSImageCorrectionEvents_SinkHelper sink in m_aEventSinkHelpers)
					m_ConnectionPoint.Unadvise(sink.m_dwCookie);
				// The connection point's runtime callable wrapper is released once here, and
				// nulling the field on the next line marks the provider as torn down for the check
				// above.
				Marshal.ReleaseComObject(m_ConnectionPoint);
				m_ConnectionPoint = null;
			}
		}
	}
}
