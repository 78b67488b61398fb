// Stands in for the SRI X-ray generator control (the ActiveX control behind AxDradaDor.AxSRI_Xray_Control, clsid
// 87002846-...) and the tube it drives over its serial link: the link opens and closes, kV and uA are taken within
// the tube's range, the X-rays go on and off, and the status reads answer from that state (the door is closed
// unless DoorOpen is set, as a test opens it, and the tube shows no arc, over-voltage or over-current). Codes as the callers read them: 0 is success, -1 the link
// not open, 1 a value out of range; the status flags give 0 for Yes/On/Detected and 1 for No/Off/Okay.
using System;
using System.Runtime.InteropServices;
using ActiveX;
using DradaDor;

namespace Devices
{
    [Guid("87002846-BE29-489A-A6D3-53C835629BC7")]
    public class SriXrayGenerator : AxDevice<_DSRI_Xray_ControlEvents>, _DSRI_Xray_Control
    {
        private const float minKV = 20f, maxKV = 80f, minUA = 10f, maxUA = 500f;
        private const float interlockClosed = 24f, lineVoltage = 24f;

        private bool linkOpen;
        private bool xraysOn;
        private float kV = minKV, uA = minUA;
        private int lastError;

        public int Initialize()
        {
            linkOpen = true;
            return lastError = 0;
        }

        public int CloseComm()
        {
            linkOpen = false;
            return 0;
        }

        public int GetError(string sError)
        {
            return lastError;
        }

        public int SetKV(float fKV)
        {
            if (!linkOpen)
                return lastError = -1;
            if (fKV < minKV || fKV > maxKV)
                return lastError = 1;
            kV = fKV;
            return lastError = 0;
        }

        public int SetUA(float fUA)
        {
            if (!linkOpen)
                return lastError = -1;
            if (fUA < minUA || fUA > maxUA)
                return lastError = 1;
            uA = fUA;
            return lastError = 0;
        }

        public int TurnXRaysOn()
        {
            if (!linkOpen)
                return lastError = -1;
            xraysOn = true;
            return lastError = 0;
        }

        public int TurnXRaysOff()
        {
            if (!linkOpen)
                return lastError = -1;
            xraysOn = false;
            return lastError = 0;
        }

        public int GetStatusReady()
        {
            return linkOpen ? 0 : 1;
        }

        public int GetStatusXRayOn()
        {
            return linkOpen && xraysOn ? 0 : 1;
        }

        public int GetStatusARC()
        {
            return 1;
        }

        public int GetStatusOverVoltage()
        {
            return 1;
        }

        public int GetStatusOverCurrent()
        {
            return 1;
        }

        public float GetStatusKV()
        {
            return linkOpen && xraysOn ? kV : 0f;
        }

        public float GetStatusUA()
        {
            return linkOpen && xraysOn ? uA : 0f;
        }

        public float GetStatusInputLine()
        {
            return linkOpen ? lineVoltage : 0f;
        }

        public bool DoorOpen { get; set; }

        public float GetStatusInterLock()
        {
            return linkOpen && !DoorOpen ? interlockClosed : 0f;
        }

        public float MinKV()
        {
            return minKV;
        }

        public float MinUA()
        {
            return minUA;
        }

        public float MaxKV()
        {
            return maxKV;
        }

        public float MaxUA()
        {
            return maxUA;
        }
    }
}
