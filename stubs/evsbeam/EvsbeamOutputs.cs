// The command line of the reconstruction engine evsbeam, as the stand-ins of the engine (evsbeam.cs)
// and of the reconstruction server (servers/ReconServer, which includes this file) read it: they do
// no reconstruction but write the files it names, -o and -O as 16-bit VFF volumes, -b as 8 bit, -w as
// 32-bit float slices (one file per slice for a %d pattern), of the command line's size (-c -d -e,
// binned by -j and -k), every element the given value (big-endian as in the VFF format). Paths may
// use backslashes and a drive letter ("C:\x" is "/x").
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;

static class EvsbeamOutputs
{
    // Options of a command line: "-x value" pairs, quoted values kept whole.
    public static Dictionary<string, string> Parse(string commandLine)
    {
        var args = new Dictionary<string, string>();
        var tokens = new List<string>();
        foreach (Match m in Regex.Matches(commandLine ?? "", "\"([^\"]*)\"|(\\S+)"))
            tokens.Add(m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value);
        for (int i = 0; i < tokens.Count; i++)
        {
            if (tokens[i].Length != 2 || tokens[i][0] != '-') continue;
            bool hasValue = i + 1 < tokens.Count && !(tokens[i + 1].Length == 2 && tokens[i + 1][0] == '-' && !char.IsDigit(tokens[i + 1][1]));
            args[tokens[i]] = hasValue ? tokens[++i] : "";
        }
        return args;
    }

    public static string LocalPath(string path)
    {
        if (path.Length >= 2 && path[1] == ':' && char.IsLetter(path[0])) path = path.Substring(2);
        return path.Replace('\\', '/');
    }

    // pattern with its %d / %04d replaced by n.
    public static string Numbered(string pattern, int n)
    {
        return LocalPath(Regex.Replace(pattern, "%(0?)(\\d*)d", m =>
            n.ToString(CultureInfo.InvariantCulture).PadLeft(m.Groups[2].Value == "" ? 1 : int.Parse(m.Groups[2].Value), m.Groups[1].Value == "0" ? '0' : ' ')));
    }

    public static int Int(Dictionary<string, string> args, string key, int fallback)
    {
        string v;
        double d;
        if (args.TryGetValue(key, out v) && double.TryParse(v, NumberStyles.Float, CultureInfo.InvariantCulture, out d) && d >= 1) return (int)d;
        return fallback;
    }

    // Writes the files the command line's options name.
    public static void Write(Dictionary<string, string> args, double value)
    {
        int xbin = Int(args, "-j", 1), ybin = Int(args, "-k", 1);
        int nx = Math.Max(1, Int(args, "-c", 1) / xbin), ny = Math.Max(1, Int(args, "-d", 1) / xbin), nz = Math.Max(1, Int(args, "-e", 1) / ybin);
        int z0 = Int(args, "-z", 0) / ybin;
        string file;
        if (args.TryGetValue("-o", out file)) WriteVff(LocalPath(file), nx, ny, nz, 16, value);
        if (args.TryGetValue("-O", out file)) WriteVff(LocalPath(file), nx, ny, nz, 16, value);
        if (args.TryGetValue("-b", out file)) WriteVff(LocalPath(file), nx, ny, nz, 8, value);
        if (args.TryGetValue("-w", out file))
        {
            if (Regex.IsMatch(file, "%0?\\d*d"))
                for (int z = 0; z < nz; z++) WriteVff(Numbered(file, z0 + z), nx, ny, 1, 32, value);
            else WriteVff(LocalPath(file), nx, ny, nz, 32, value);
        }
    }

    static void WriteVff(string path, int nx, int ny, int nz, int bits, double value)
    {
        var header = new StringBuilder("ncaa\n");
        header.Append(nz > 1 ? "rank=3;\n" : "rank=2;\n");
        header.Append("type=raster;\nformat=slice;\n");
        header.Append("bits=").Append(bits).Append(";\n");
        header.Append(nz > 1 ? string.Format("size={0} {1} {2};\n", nx, ny, nz) : string.Format("size={0} {1};\n", nx, ny));
        header.Append("\f\n");
        byte[] one;
        if (bits == 8) one = new[] { (byte)Math.Max(0, Math.Min(255, Math.Round(value))) };
        else if (bits == 16) one = BitConverter.GetBytes((short)Math.Max(short.MinValue, Math.Min(short.MaxValue, Math.Round(value))));
        else one = BitConverter.GetBytes((float)value);
        if (BitConverter.IsLittleEndian) Array.Reverse(one);
        using (var f = new FileStream(path, FileMode.Create, FileAccess.Write))
        {
            byte[] h = Encoding.ASCII.GetBytes(header.ToString());
            f.Write(h, 0, h.Length);
            var row = new byte[one.Length * nx];
            for (int i = 0; i < nx; i++) Buffer.BlockCopy(one, 0, row, i * one.Length, one.Length);
            for (long r = 0; r < (long)ny * nz; r++) f.Write(row, 0, row.Length);
        }
    }
}
