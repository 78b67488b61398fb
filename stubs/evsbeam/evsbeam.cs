// Stands in for evsbeam.exe, the reconstruction engine that 020 ReconInterface and 021 ReconJobManager
// run on this machine as "evsbeam.exe -F <file>", the file holding the command line (with or without
// the program name; the queue's server lines start with a blank and quote their paths). Like the
// reconstruction server stand-in it does no reconstruction: it writes the files the command line
// names, -o and -O as 16-bit VFF volumes, -b as 8 bit, -w as 32-bit float slices (one file per slice
// for a %d pattern), of the command line's size (-c -d -e, binned by -j and -k), every element 0.
// Paths may use backslashes and a drive letter ("C:\x" is "/x"). Exit code 0, or 1 when a file
// can't be read or written.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

static class Evsbeam
{
    static int Main(string[] argv)
    {
        try
        {
            var args = Parse(string.Join(" ", Array.ConvertAll(argv, a => a.Contains(" ") ? "\"" + a + "\"" : a)));
            string file;
            if (args.TryGetValue("-F", out file)) args = Parse(File.ReadAllText(LocalPath(file)));
            int xbin = Int(args, "-j", 1), ybin = Int(args, "-k", 1);
            int nx = Math.Max(1, Int(args, "-c", 1) / xbin), ny = Math.Max(1, Int(args, "-d", 1) / xbin), nz = Math.Max(1, Int(args, "-e", 1) / ybin);
            int z0 = Int(args, "-z", 0) / ybin;
            if (args.TryGetValue("-o", out file)) WriteVff(LocalPath(file), nx, ny, nz, 16);
            if (args.TryGetValue("-O", out file)) WriteVff(LocalPath(file), nx, ny, nz, 16);
            if (args.TryGetValue("-b", out file)) WriteVff(LocalPath(file), nx, ny, nz, 8);
            if (args.TryGetValue("-w", out file))
            {
                if (Regex.IsMatch(file, "%0?\\d*d"))
                    for (int z = 0; z < nz; z++) WriteVff(Numbered(file, z0 + z), nx, ny, 1, 32);
                else WriteVff(LocalPath(file), nx, ny, nz, 32);
            }
            return 0;
        }
        catch (Exception e)
        {
            Console.Error.WriteLine("evsbeam: " + e.Message);
            return 1;
        }
    }

    // Options of a command line: "-x value" pairs, quoted values kept whole.
    static Dictionary<string, string> Parse(string commandLine)
    {
        var args = new Dictionary<string, string>();
        var tokens = new List<string>();
        foreach (Match m in Regex.Matches(commandLine, "\"([^\"]*)\"|(\\S+)"))
            tokens.Add(m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value);
        for (int i = 0; i < tokens.Count; i++)
        {
            if (tokens[i].Length != 2 || tokens[i][0] != '-') continue;
            bool hasValue = i + 1 < tokens.Count && !(tokens[i + 1].Length == 2 && tokens[i + 1][0] == '-' && !char.IsDigit(tokens[i + 1][1]));
            args[tokens[i]] = hasValue ? tokens[++i] : "";
        }
        return args;
    }

    static string LocalPath(string path)
    {
        if (path.Length >= 2 && path[1] == ':' && char.IsLetter(path[0])) path = path.Substring(2);
        return path.Replace('\\', '/');
    }

    static string Numbered(string pattern, int n)
    {
        return LocalPath(Regex.Replace(pattern, "%(0?)(\\d*)d", m =>
            n.ToString(CultureInfo.InvariantCulture).PadLeft(m.Groups[2].Value == "" ? 1 : int.Parse(m.Groups[2].Value), m.Groups[1].Value == "0" ? '0' : ' ')));
    }

    static int Int(Dictionary<string, string> args, string key, int fallback)
    {
        string v;
        double d;
        if (args.TryGetValue(key, out v) && double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, out d) && d >= 0) return (int)d;
        return fallback;
    }

    static void WriteVff(string path, int nx, int ny, int nz, int bits)
    {
        var header = new StringBuilder("ncaa\n");
        header.Append(nz > 1 ? "rank=3;\n" : "rank=2;\n");
        header.Append("type=raster;\nformat=slice;\n");
        header.Append("bits=").Append(bits).Append(";\n");
        header.Append(nz > 1 ? string.Format("size={0} {1} {2};\n", nx, ny, nz) : string.Format("size={0} {1};\n", nx, ny));
        header.Append("\f\n");
        using (var f = new FileStream(path, FileMode.Create, FileAccess.Write))
        {
            byte[] h = Encoding.ASCII.GetBytes(header.ToString());
            f.Write(h, 0, h.Length);
            var row = new byte[bits / 8 * nx];
            for (long r = 0; r < (long)ny * nz; r++) f.Write(row, 0, row.Length);
        }
    }
}
