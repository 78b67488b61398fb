// Stands in for evsbeam.exe, the reconstruction engine that 020 ReconInterface and 021 ReconJobManager
// run on this machine as "evsbeam.exe -F <file>", the file holding the command line (with or without
// the program name; the queue's server lines start with a blank and quote their paths). Like the
// reconstruction server stand-in it does no reconstruction: it writes the files the command line
// names (EvsbeamOutputs.cs), every element 0. Exit code 0, or 1 when a file can't be read or written.
using System;
using System.IO;

static class Evsbeam
{
    static int Main(string[] argv)
    {
        try
        {
            var args = EvsbeamOutputs.Parse(string.Join(" ", Array.ConvertAll(argv, a => a.Contains(" ") ? "\"" + a + "\"" : a)));
            string file;
            if (args.TryGetValue("-F", out file)) args = EvsbeamOutputs.Parse(File.ReadAllText(EvsbeamOutputs.LocalPath(file)));
            EvsbeamOutputs.Write(args, 0);
            return 0;
        }
        catch (Exception e)
        {
            Console.Error.WriteLine("evsbeam: " + e.Message);
            return 1;
        }
    }
}
