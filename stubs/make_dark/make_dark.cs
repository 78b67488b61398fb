// Stands in for make_dark.exe, the dark-image tool that 020 ReconInterface runs before the correction of an
// MS-8 or RS-9 scan as: make_dark.exe "<bright.vff>" <start> "<dark.vff>a" <end> [1], the start and end from
// the scan's uAs file, after renaming the scan's dark.vff to dark.vffa, and corrects the scan with dark.vff. No
// dark estimation: it writes the dark it is given (the third argument) back as dark.vff beside it (the copies from
// the program's folder that follow find nothing there and are passed over). Paths may use backslashes. Exit code 0,
// or 1 when a file can't be read or written.
using System;
using System.IO;

static class MakeDark
{
    static int Main(string[] args)
    {
        try
        {
            string dark = args[2].Replace('\\', Path.DirectorySeparatorChar);
            File.Copy(dark, dark.Substring(0, dark.Length - 1), true);
            return 0;
        }
        catch (Exception e)
        {
            Console.Error.WriteLine("make_dark: " + e.Message);
            return 1;
        }
    }
}
