// Stands in for the shutter server, the XML-RPC server that drives the X-ray shutter controller
// (called through ShutterServerProxy by 017, 022, 025, 026 and 027). It listens where
// HKLM\SOFTWARE\GEMS\ShutterServer ClientUrl points (default http://localhost:8100) and keeps the
// shutter's state: a started shutter takes numExpo exposures of exposureTime ms each, one after
// the other, until they are done or it is stopped. getStatus: bit 1 a valid frame has been taken
// since the start, bit 2 busy. The shortest exposure of each bin mode comes from App.config.
// Started by start_servers in env.sh.
using System;
using System.Configuration;
using CookComputing.XmlRpc;
using Microsoft.Win32;

class ShutterServer : XmlRpcService
{
    readonly object sync = new object();
    bool initialized;
    bool running;
    DateTime started;
    double exposureTime;
    int numExpo;
    int binMode;
    string triggerMode = "INTERNAL_WITH_CAMERA_AND_TUBE";
    int divider = 1;
    int motorRate;
    DateTime lastKeepAlive;

    static readonly string[] TriggerModes = {
        "INTERNAL_WITH_CAMERA", "INTERNAL_WITH_CAMERA_AND_TUBE", "EXTERNAL_WITH_CAMERA",
        "EXTERNAL_WITH_CAMERA_AND_TUBE", "GATED_WITH_CAMERA", "GATED_WITH_CAMERA_AND_TUBE" };

    static int Main()
    {
        string url = null;
        RegistryKey key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ShutterServer");
        if (key != null) { url = key.GetValue("ClientUrl") as string; key.Close(); }
        if (string.IsNullOrEmpty(url)) url = "http://localhost:8100";
        try
        {
            var server = new ShutterServer();
            Console.WriteLine("Shutter server listening at " + url);
            server.Serve(url);
        }
        catch (Exception e)
        {
            Console.Error.WriteLine("Shutter server can't listen at " + url + ": " + e.Message);
            return 1;
        }
        return 0;
    }

    // Exposures finished since the start, and whether the shutter still runs.
    int Taken()
    {
        if (numExpo <= 0) return 0;
        double ms = (DateTime.Now - started).TotalMilliseconds;
        int n = exposureTime > 0 ? (int)Math.Min(numExpo, Math.Floor(ms / exposureTime)) : numExpo;
        if (running && n >= numExpo) running = false;
        return n;
    }

    static int MinExposure(int bin)
    {
        string v = ConfigurationManager.AppSettings["MinExposureTime" + bin];
        int ms;
        return v != null && int.TryParse(v, out ms) ? ms : -1;
    }

    [XmlRpcMethod("InitialShutter")]
    public int InitialShutter()
    {
        lock (sync)
        {
            running = false;
            numExpo = 0;
            initialized = true;
            return 1;
        }
    }

    // -1 when the exposure is shorter than the bin mode allows (or the bin mode is unknown).
    [XmlRpcMethod("StartShutter")]
    public int StartShutter(int binMode, double exposureTime, int numExpo)
    {
        lock (sync)
        {
            int min = MinExposure(binMode);
            if (min < 0 || exposureTime < min) return -1;
            this.binMode = binMode;
            this.exposureTime = exposureTime;
            this.numExpo = numExpo;
            started = DateTime.Now;
            running = numExpo > 0;
            return 1;
        }
    }

    [XmlRpcMethod("StopShutter")]
    public int StopShutter()
    {
        lock (sync)
        {
            int taken = Taken();
            running = false;
            numExpo = taken;
            return 1;
        }
    }

    [XmlRpcMethod("getMinExposureTime")]
    public int getMinExposureTime(int binMode)
    {
        return MinExposure(binMode);
    }

    [XmlRpcMethod("KeepAlive")]
    public int KeepAlive()
    {
        lock (sync)
        {
            lastKeepAlive = DateTime.Now;
            return initialized ? 1 : 0;
        }
    }

    [XmlRpcMethod("getStatus")]
    public int getStatus()
    {
        lock (sync)
        {
            int taken = Taken();
            return (taken > 0 ? 1 : 0) | (running ? 2 : 0);
        }
    }

    [XmlRpcMethod("SetTriggerMode")]
    public int SetTriggerMode(string triggerMode)
    {
        lock (sync)
        {
            if (Array.IndexOf(TriggerModes, triggerMode) < 0) return -1;
            this.triggerMode = triggerMode;
            return 1;
        }
    }

    [XmlRpcMethod("SetDivider")]
    public int SetDivider(int divider)
    {
        lock (sync)
        {
            if (divider < 1) return -1;
            this.divider = divider;
            return 1;
        }
    }

    [XmlRpcMethod("SetMotorRate")]
    public int SetMotorRate(int rate)
    {
        lock (sync)
        {
            motorRate = rate;
            return 1;
        }
    }
}
