// Stands in for the image correction control (the ActiveX control behind AxQuameNix.AxevsImageCorrection, clsid
// 3b3a2f0d-...). evsImageCorrection corrects each projection of the input pattern (a %04d file pattern, numbers
// start..end) with the dark and bright images (flat field: (P - D) / (B - D); with bMultiBrights the bright of each
// projection is the pattern's image nearest its angle, dAcqAngle x n / dMultiBrightAngle, at most
// lLargestMultiBrightIndex) and writes it to the output pattern as the log of the attenuation, 16-bit big-endian
// VFF (header "name=value;" lines ending in a form-feed line), scaled by iLogForProjCorr (else 10000, 2000 with a
// high dynamic range). The map, crop, transform and tilt files are taken as the identity: the geometry is left as
// acquired. With bCOR it finds the centre of rotation (the mean of the projections' attenuation centroids), sets
// fCentreOfRotation and writes full.center beside the output folder. It raises UpdateStatusMessage (0 correcting,
// 3 centre of rotation) and UpdateCaptureProgress (percent) on the UI thread during the call, so StopCorrection
// from a handler ends it. Results: 0 done, 89 stopped, -105 an input image cannot be read, -1 an output cannot be
// written. The other properties keep what the program sets.
using System;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using ActiveX;
using QuameNix;

namespace Devices
{
    [Guid("3B3A2F0D-FFBE-11D4-9741-000629431038")]
    public class ImageCorrection : AxDevice<_DEVSImageCorrectionEvents>, _DEVSImageCorrection
    {
        private bool highDynamicRange;
        private bool stopRequested;

        public ImageCorrection()
        {
            ReadyState = 4;
        }

        public int ReadyState { get; private set; }
        public string evsCropFile { get; set; }
        public int bStripMean { get; set; }
        public string sTransformFileName { get; set; }
        public sbyte bMultiBrights { get; set; }
        public double dAcqAngle { get; set; }
        public double dMultiBrightAngle { get; set; }
        public int lLargestMultiBrightIndex { get; set; }
        public sbyte bUsePreDark { get; set; }
        public sbyte bHighEndOutliers { get; set; }
        public sbyte bLowEndOutliers { get; set; }
        public float fCentreOfRotation { get; set; }
        public sbyte bNeighbourCorrection { get; set; }
        public string sProjCorrOutputFile { get; set; }
        public short iLogForProjCorr { get; set; }
        public sbyte bCOR { get; set; }

        public int SetDynamicRange(sbyte bHighDynamicRange)
        {
            highDynamicRange = bHighDynamicRange != 0;
            return 0;
        }

        public int StopCorrection()
        {
            stopRequested = true;
            return 0;
        }

        public int evsImageCorrection(string strCoeffFile, string strProjectionFileSpec, int lStartIndex, int lEndIndex, string strBrightFieldFileName, string strDarkFieldFileName, string strCorrectedUnwarpFileSpec, string strTiltFileName)
        {
            stopRequested = false;
            Image dark = Image.Read(LocalPath(strDarkFieldFileName));
            Image bright = bMultiBrights != 0 ? null : Image.Read(LocalPath(strBrightFieldFileName));
            if (dark == null || (bMultiBrights == 0 && bright == null))
                return -105;
            double scale = iLogForProjCorr > 0 ? iLogForProjCorr : (highDynamicRange ? 2000 : 10000);
            double centroids = 0;
            int count = lEndIndex - lStartIndex + 1;

            Raise(events => events.UpdateStatusMessage(0));
            for (int n = lStartIndex; n <= lEndIndex; n++)
            {
                Image projection = Image.Read(Numbered(strProjectionFileSpec, n));
                if (bMultiBrights != 0)
                    bright = Image.Read(Numbered(strBrightFieldFileName, MultiBrightIndex(n)));
                if (projection == null || bright == null || projection.Data.Length != dark.Data.Length || bright.Data.Length != dark.Data.Length)
                    return -105;

                double weight = 0, moment = 0;
                for (int i = 0; i < projection.Data.Length; i++)
                {
                    double open = bright.Data[i] - dark.Data[i];
                    double transmission = open > 0 ? (projection.Data[i] - dark.Data[i]) / open : 1;
                    double attenuation = -Math.Log(Math.Max(transmission, 1e-6));
                    projection.Data[i] = Math.Max(0, Math.Min(short.MaxValue, Math.Round(scale * attenuation)));
                    weight += attenuation;
                    moment += attenuation * (i % projection.Width + 0.5);
                }
                centroids += weight > 0 ? moment / weight : projection.Width / 2.0;
                if (!projection.Write(Numbered(strCorrectedUnwarpFileSpec, n)))
                    return -1;

                int percentDone = (n - lStartIndex + 1) * 100 / count;
                Raise(events => events.UpdateCaptureProgress(percentDone));
                if (stopRequested)
                    return 89;
            }

            if (bCOR != 0 && count > 0)
            {
                Raise(events => events.UpdateStatusMessage(3));
                fCentreOfRotation = (float)(centroids / count);
                string corrected = Path.GetDirectoryName(LocalPath(strCorrectedUnwarpFileSpec));
                File.WriteAllText(Path.Combine(Path.GetDirectoryName(corrected), "full.center"), fCentreOfRotation.ToString(CultureInfo.InvariantCulture) + "\r\n");
            }
            return 0;
        }

        private int MultiBrightIndex(int projection)
        {
            int index = dMultiBrightAngle > 0 ? (int)Math.Round(projection * dAcqAngle / dMultiBrightAngle) : 0;
            return Math.Max(0, Math.Min(lLargestMultiBrightIndex, index));
        }

        private static string LocalPath(string path)
        {
            return path.Replace('\\', Path.DirectorySeparatorChar);
        }

        /// <summary>The file of a printf pattern such as ...\acq%04d.vff for number n.</summary>
        private static string Numbered(string pattern, int n)
        {
            return LocalPath(Regex.Replace(pattern, @"%0?(\d*)d", m => n.ToString(new string('0', m.Groups[1].Length == 0 ? 1 : int.Parse(m.Groups[1].Value)))));
        }

        /// <summary>A 2-D VFF image of 16-bit big-endian elements.</summary>
        private class Image
        {
            public string Header;
            public int Width;
            public double[] Data;

            public static Image Read(string path)
            {
                if (!File.Exists(path))
                    return null;
                byte[] bytes = File.ReadAllBytes(path);
                int end = 0, width = 0, height = 0, bits = 0;
                StringBuilder header = new StringBuilder();
                while (end < bytes.Length)
                {
                    int lineEnd = Array.IndexOf(bytes, (byte)'\n', end);
                    if (lineEnd < 0)
                        return null;
                    string line = Encoding.ASCII.GetString(bytes, end, lineEnd - end);
                    end = lineEnd + 1;
                    if (line.StartsWith("\f"))
                        break;
                    header.Append(line).Append('\n');
                    string[] field = line.TrimEnd(';').Split('=');
                    if (field.Length != 2)
                        continue;
                    string[] values = field[1].Split(' ');
                    if (field[0] == "size" && values.Length >= 2)
                    {
                        width = int.Parse(values[0], CultureInfo.InvariantCulture);
                        height = int.Parse(values[1], CultureInfo.InvariantCulture);
                    }
                    else if (field[0] == "bits")
                    {
                        bits = int.Parse(values[0], CultureInfo.InvariantCulture);
                    }
                }
                if (bits != 16 || width < 1 || height < 1 || bytes.Length - end < width * height * 2)
                    return null;
                double[] data = new double[width * height];
                for (int i = 0; i < data.Length; i++)
                    data[i] = (short)((bytes[end + 2 * i] << 8) | bytes[end + 2 * i + 1]);
                return new Image { Header = header.ToString(), Width = width, Data = data };
            }

            public bool Write(string path)
            {
                try
                {
                    Directory.CreateDirectory(Path.GetDirectoryName(path));
                    byte[] text = Encoding.ASCII.GetBytes(Header + "\f\n");
                    byte[] bytes = new byte[text.Length + Data.Length * 2];
                    Buffer.BlockCopy(text, 0, bytes, 0, text.Length);
                    for (int i = 0; i < Data.Length; i++)
                    {
                        short value = (short)Data[i];
                        bytes[text.Length + 2 * i] = (byte)(value >> 8);
                        bytes[text.Length + 2 * i + 1] = (byte)value;
                    }
                    File.WriteAllBytes(path, bytes);
                    return true;
                }
                catch (IOException)
                {
                    return false;
                }
                catch (UnauthorizedAccessException)
                {
                    return false;
                }
            }
        }
    }
}
