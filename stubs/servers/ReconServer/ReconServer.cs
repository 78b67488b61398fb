// Stands in for the reconstruction server, the XML-RPC compute server that runs reconstruction
// jobs (called through ReconServerProxy by 020 and 021). It listens at
// HKLM\SOFTWARE\GEMS\ReconServer Url:Port (default http://localhost:8000) and keeps a queue of jobs,
// run one after the other, each taking JobSeconds (App.config): getJobStatus gives
// [state, fraction] with state "queued", "running", then "done" (or "error"). It does no
// reconstruction: a finished job writes the files its command line names as the engine stand-in does
// (stubs/evsbeam/EvsbeamOutputs.cs: -o volume and -O copy, 16 bit; -b 8 bit; -w 32-bit float slices,
// one file per slice for a %d pattern, of the command line's size), every element the mean of the job's
// first input image (-i pattern, -f first number). getImageSequenceMean reads VFF files for real
// (data big-endian as in the VFF format: 8 bit unsigned, 16 bit signed, 32 bit float).
// Started by start_servers in env.sh.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Text;
using System.Threading;
using CookComputing.XmlRpc;
using Microsoft.Win32;

class ReconServer : XmlRpcService
{
    class Job
    {
        public int Id;
        public string CommandLine;
        public string State = "queued";
        public DateTime Started;
        public bool Stop;
    }

    readonly object sync = new object();
    readonly List<Job> jobs = new List<Job>();
    int nextId = 1;
    string lastError = "";
    string url;
    string name;
    readonly double jobSeconds = double.Parse(ConfigurationManager.AppSettings["JobSeconds"] ?? "3", CultureInfo.InvariantCulture);

    static int Main()
    {
        string host = null, port = null, name = null;
        RegistryKey key = Registry.LocalMachine.OpenSubKey("SOFTWARE\\GEMS\\ReconServer");
        if (key != null)
        {
            host = key.GetValue("Url") as string;
            port = Convert.ToString(key.GetValue("Port"), CultureInfo.InvariantCulture);
            name = key.GetValue("ServerName") as string;
            key.Close();
        }
        string url = string.IsNullOrEmpty(host) || string.IsNullOrEmpty(port) ? "http://localhost:8000" : host + ":" + port;
        try
        {
            var server = new ReconServer { url = url, name = string.IsNullOrEmpty(name) ? Environment.MachineName : name };
            new Thread(server.Run) { IsBackground = true }.Start();
            Console.WriteLine("Reconstruction server listening at " + url);
            server.Serve(url);
        }
        catch (Exception e)
        {
            Console.Error.WriteLine("Reconstruction server can't listen at " + url + ": " + e.Message);
            return 1;
        }
        return 0;
    }

    // Runs the queued jobs one after the other.
    void Run()
    {
        while (true)
        {
            Job job = null;
            lock (sync)
            {
                job = jobs.Find(j => j.State == "queued");
                if (job != null) { job.State = "running"; job.Started = DateTime.Now; }
            }
            if (job == null) { Thread.Sleep(100); continue; }
            while (!job.Stop && (DateTime.Now - job.Started).TotalSeconds < jobSeconds) Thread.Sleep(50);
            string error = null;
            if (!job.Stop)
            {
                try { WriteOutputs(job.CommandLine); }
                catch (Exception e) { error = e.Message; }
            }
            lock (sync)
            {
                job.State = error == null ? "done" : "error";
                if (error != null) lastError = "Job " + job.Id + ": " + error;
            }
        }
    }

    double Fraction(Job job)
    {
        if (job.State == "done") return 1.0;
        if (job.State != "running") return 0.0;
        return Math.Min(1.0, (DateTime.Now - job.Started).TotalSeconds / jobSeconds);
    }

    double SecondsLeft(Job job)
    {
        double left = 0;
        foreach (Job j in jobs)
        {
            if (j.State == "running") left += jobSeconds * (1 - Fraction(j));
            else if (j.State == "queued") left += jobSeconds;
            if (j == job) break;
        }
        return job.State == "queued" || job.State == "running" ? left : 0;
    }

    [XmlRpcMethod("getServerVersion")]
    public string getServerVersion()
    {
        return ConfigurationManager.AppSettings["Version"];
    }

    // A new job id, or -2 when the command line names no output volume.
    [XmlRpcMethod("startReconstruction")]
    public int startReconstruction(string commandLine)
    {
        lock (sync)
        {
            Dictionary<string, string> args = EvsbeamOutputs.Parse(commandLine);
            if (!args.ContainsKey("-o") && !args.ContainsKey("-O"))
            {
                lastError = "No output volume (-o) in the command line.";
                return -2;
            }
            var job = new Job { Id = nextId++, CommandLine = commandLine };
            jobs.Add(job);
            return job.Id;
        }
    }

    [XmlRpcMethod("stopReconstruction")]
    public int stopReconstruction(int jobID)
    {
        lock (sync)
        {
            Job job = jobs.Find(j => j.Id == jobID);
            if (job == null) { lastError = "No job " + jobID + "."; return -1; }
            job.Stop = true;
            if (job.State == "queued") job.State = "done";
            return 0;
        }
    }

    [XmlRpcMethod("getJobStatus")]
    public object[] getJobStatus(int jobID)
    {
        lock (sync)
        {
            Job job = jobs.Find(j => j.Id == jobID);
            if (job == null) { lastError = "No job " + jobID + "."; return new object[] { -1, 0.0 }; }
            return new object[] { job.State, Fraction(job) };
        }
    }

    [XmlRpcMethod("getJobETA")]
    public string getJobETA(int jobID)
    {
        lock (sync)
        {
            Job job = jobs.Find(j => j.Id == jobID);
            if (job == null) return "unknown";
            return TimeSpan.FromSeconds(Math.Ceiling(SecondsLeft(job))).ToString(@"h\:mm\:ss");
        }
    }

    [XmlRpcMethod("getErrorMessage")]
    public string getErrorMessage()
    {
        lock (sync) return lastError;
    }

    // The mean of the data of the VFF files pattern % first .. pattern % last, all elements
    // weighted alike; -1 (and the reason in getErrorMessage) when one can't be read.
    [XmlRpcMethod("getImageSequenceMean")]
    public double getImageSequenceMean(string pattern, int first, int last)
    {
        double sum = 0;
        long count = 0;
        for (int i = first; i <= last; i++)
        {
            string file = EvsbeamOutputs.Numbered(pattern, i);
            try
            {
                double s; long n;
                SumVff(file, out s, out n);
                sum += s; count += n;
            }
            catch (Exception e)
            {
                lock (sync) lastError = "Can't read " + file + ": " + e.Message;
                return -1;
            }
        }
        return count > 0 ? sum / count : 0;
    }

    [XmlRpcMethod("getNetworkServerNum")]
    public int getNetworkServerNum()
    {
        return 1;
    }

    // [url, name, description, version] of the servers this one knows: itself only.
    [XmlRpcMethod("getNetworkServerInfo")]
    public object[] getNetworkServerInfo(int index)
    {
        if (index != 0) { lock (sync) lastError = "No server " + index + "."; return new object[] { -1 }; }
        return new object[] { url, name, ConfigurationManager.AppSettings["Description"], getServerVersion() };
    }

    void WriteOutputs(string commandLine)
    {
        Dictionary<string, string> args = EvsbeamOutputs.Parse(commandLine);
        double value = 0;
        string input;
        if (args.TryGetValue("-i", out input))
        {
            double s; long n;
            SumVff(EvsbeamOutputs.Numbered(input, EvsbeamOutputs.Int(args, "-f", 0)), out s, out n);
            value = n > 0 ? s / n : 0;
        }
        EvsbeamOutputs.Write(args, value);
    }

    // Sum and number of the data elements of a VFF file.
    static void SumVff(string path, out double sum, out long count)
    {
        sum = 0; count = 0;
        using (var f = new BufferedStream(new FileStream(path, FileMode.Open, FileAccess.Read)))
        {
            int bits = 8;
            long nx = 0, ny = 0, nz = 1;
            var line = new StringBuilder();
            int c;
            while (true)
            {
                c = f.ReadByte();
                if (c < 0) throw new InvalidDataException("no end of header");
                if (c != '\n') { line.Append((char)c); continue; }
                if (line.Length > 0 && line[0] == '\f') break;
                string text = line.ToString().Trim();
                line.Length = 0;
                int eq = text.IndexOf('=');
                if (eq < 1) continue;
                string key = text.Substring(0, eq).Trim().ToLowerInvariant();
                string val = text.Substring(eq + 1).TrimEnd(';').Trim();
                if (key == "bits") bits = int.Parse(val, CultureInfo.InvariantCulture);
                else if (key == "size")
                {
                    string[] sizes = val.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                    nx = long.Parse(sizes[0], CultureInfo.InvariantCulture);
                    ny = sizes.Length > 1 ? long.Parse(sizes[1], CultureInfo.InvariantCulture) : 1;
                    nz = sizes.Length > 2 ? long.Parse(sizes[2], CultureInfo.InvariantCulture) : 1;
                }
            }
            int size = bits / 8;
            if (size != 1 && size != 2 && size != 4) throw new InvalidDataException("bits=" + bits);
            var element = new byte[size];
            for (long i = 0; i < nx * ny * nz; i++)
            {
                if (f.Read(element, 0, size) < size) throw new InvalidDataException("data ends early");
                if (BitConverter.IsLittleEndian) Array.Reverse(element);
                sum += size == 1 ? element[0] : size == 2 ? BitConverter.ToInt16(element, 0) : BitConverter.ToSingle(element, 0);
                count++;
            }
        }
    }
}
