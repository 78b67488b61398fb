/*
 * Defines argument classes and delegate types for three camera events that carry one integer. It
 * also defines a sink implementing _DEVS_FGT_CameraEvents that forwards each incoming callback to
 * the matching Raise method on the owning AxEVS_FGT_Camera. Callbacks with data wrap it in a new
 * argument object, and callbacks without data pass a fresh EventArgs.
 */
using System;
using JalviLio;

namespace AxJalviLio
{
    public class _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEvent
    {
        /// <summary>
        /// Copied unchanged from the callback, with no range check.
        /// </summary>
        public int lData;

        public _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEvent(int lData)
        {
            this.lData = lData;
        }
    }

    public class _DEVS_FGT_CameraEvents_ScanFinishedEvent
    {
        public int lngSeconds;

        public _DEVS_FGT_CameraEvents_ScanFinishedEvent(int lngSeconds)
        {
            this.lngSeconds = lngSeconds;
        }
    }

    public class _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent
    {
        /// <summary>
        /// Stored as given; nothing here clamps it to 0–100.
        /// </summary>
        public int percentDone;

        public _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent(int percentDone)
        {
            this.percentDone = percentDone;
        }
    }

    public delegate void _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEventHandler(object sender, _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEvent e);
    public delegate void _DEVS_FGT_CameraEvents_ScanFinishedEventHandler(object sender, _DEVS_FGT_CameraEvents_ScanFinishedEvent e);
    public delegate void _DEVS_FGT_CameraEvents_UpdateCaptureProgressEventHandler(object sender, _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent e);

    /// <summary>
    /// Every callback passes the parent camera as sender, not this sink, so handlers see the owning
    /// control.
    /// </summary>
    public class AxEVS_FGT_CameraEventMulticaster : _DEVS_FGT_CameraEvents
    {
        /// <summary>
        /// Set only by the constructor and dereferenced by every callback, so a null parent makes
        /// each callback throw.
        /// </summary>
        private AxEVS_FGT_Camera parent;

        public AxEVS_FGT_CameraEventMulticaster(AxEVS_FGT_Camera parent)
        {
            this.parent = parent;
        }

        public virtual void AL_RemoveVialFromScanner(int lData)
        {
            _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEvent e = new _DEVS_FGT_CameraEvents_AL_RemoveVialFromScannerEvent(lData);
            parent.RaiseOnAL_RemoveVialFromScanner(parent, e);
        }

        public virtual void EventsDo()
        {
            // This event has no payload, so only a new EventArgs is passed.
            parent.RaiseOnEventsDo(parent, new System.EventArgs());
        }

        public virtual void DoorOpened()
        {
            parent.RaiseOnDoorOpened(parent, new System.EventArgs());
        }

        public virtual void ScanFinished(int lngSeconds)
        {
            _DEVS_FGT_CameraEvents_ScanFinishedEvent e = new _DEVS_FGT_CameraEvents_ScanFinishedEvent(lngSeconds);
            parent.RaiseOnScanFinished(parent, e);
        }

        public virtual void UpdateCaptureProgress(int percentDone)
        {
            _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent e = new _DEVS_FGT_CameraEvents_UpdateCaptureProgressEvent(percentDone);
            // A new argument object is built on each progress tick, so handlers never share one
            // instance.
            parent.RaiseOnUpdateCaptureProgress(parent, e);
        }

        public virtual void ReadyStateChange()
        {
            parent.RaiseOnReadyStateChange(parent, new System.EventArgs());
        }

    }
}
