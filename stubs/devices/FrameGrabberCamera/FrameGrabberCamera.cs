// Stands in for the frame grabber camera control (the ActiveX control behind AxJalviLio.AxEVS_FGT_Camera, clsid
// e15064a0-...) with its detector and stages. It keeps the protocol the program sets and answers the reads from it;
// the result codes, methods and triggers are its own numbers (evsSuccess 0, errors negative). Scan runs a timed
// acquisition on the UI thread, one frame a tick: the projections of a phantom (a water cylinder with an off-centre
// rod) through the detector's own gain and dark pattern, as 16-bit big-endian VFF files (a text header of
// "name=value;" lines ending in a form-feed line, then the data) named as the scan's evolver.log gives them:
// <scan>\acq0000.vff .. acq<views-1>.vff (with several bed positions <scan>\<bed>\acq....vff), <scan>\bright.vff and
// <scan>\dark.vff when captured (first or last as bScanBrightDarkFirst says), plus full.center, full.slice and with
// the bright uAs (the tube current, then the first and last index of the bright's frames: 0 0) in the scan folder
// and each bed's; a bed's folder also gets MultiBedMatrix.txt, the 4 x 4 row-by-row matrix from one bed to the
// next with the bed step (protocolBedInc mm) as z translation (element 11) in the projections' pixels. It
// raises UpdateCaptureProgress in hundredths of a percent, up to 10000, and ScanFinished with the seconds taken
// (also after StopScanning). In automatic mode it asks for the vial to be taken out (AL_RemoveVialFromScanner)
// before the bright after the scan. The door stays closed and nothing fails, so CheckErrors gives 0 and DoorOpened
// is not raised. The detector is 128 x 96 pixels, divided by the bin mode.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Windows.Forms;
using ActiveX;
using JalviLio;

namespace Devices
{
    [Guid("E15064A0-D546-11D4-972B-000629431038")]
    public class FrameGrabberCamera : AxDevice<_DEVS_FGT_CameraEvents>, _DEVS_FGT_Camera
    {
        private const int detectorWidth = 128, detectorHeight = 96;
        private const double brightCounts = 3000;

        private enum FrameKind { Dark, Bright, Projection, RemoveVial }

        private struct Frame
        {
            public FrameKind Kind;
            public string Path;
            public double Angle;
            public int Bed;
        }

        private readonly Timer acquisition = new Timer();
        private readonly Queue<Frame> frames = new Queue<Frame>();
        private string scanDirectory;
        private int framesTotal, framesDone;
        private bool stopRequested;
        private DateTime scanStarted;
        private float air, water;
        private int boneHU;
        private double elevation;

        public FrameGrabberCamera()
        {
            ReadyState = 4;
            protocolBinMode = 1;
            FramesToAverage = 1;
            evsSuccess = 0;
            evsErrorSnappingImage = -1;
            evsErrorNoPath = -2;
            evsErrorBadNumFramesToCapture = -3;
            evsErrorBadNumberFramesToAvg = -4;
            evsErrorNoTubeFile = -5;
            evsErrorTubeFileCorrupt = -6;
            evsErrorUnknownTube = -7;
            evsErrorConnectingToController = -8;
            methodPARKER = 1;
            method360 = 2;
            triggerINTERNAL = 0;
            triggerEDGE = 1;
            triggerBREATHHOLD = 2;
            acquisition.Interval = 10;
            acquisition.Tick += new EventHandler(acquisition_Tick);
        }

        public int ReadyState { get; private set; }
        public int protocolViews { get; set; }
        public int protocolKVP { get; set; }
        public double protocolMA { get; set; }
        public int protocolIntegrationTime { get; set; }
        public int protocolMethod { get; set; }
        public double protocolDetectorPosition { get; set; }
        public double protocolObjectPosition { get; set; }
        public int protocolBinMode { get; set; }
        public double protocolDetectorSpacing { get; set; }
        public double PixelSize { get; set; }
        public double IncrementAngle { get; set; }
        public double MagPosition { get; set; }
        public int protocolHighUA { get; set; }
        public int protocolLowUA { get; set; }
        public bool bScanBrightDarkFirst { get; set; }
        public string sVFFTitle { get; set; }
        public double BedPosition { get; set; }
        public bool bCaptureDark { get; set; }
        public bool bCaptureBright { get; set; }
        public string sVFFSubject { get; set; }
        public float protocolBedInc { get; set; }
        public int protocolBedNumPos { get; set; }
        public bool bFluoroHasBeenRun { get; set; }
        public int protocolTrigger { get; set; }
        public int protocolDivider { get; set; }
        public bool protocolbContinuousScan { get; set; }
        public bool protocolbGating { get; set; }
        public int evsSuccess { get; set; }
        public int evsErrorSnappingImage { get; set; }
        public int evsErrorNoPath { get; set; }
        public int evsErrorBadNumFramesToCapture { get; set; }
        public int evsErrorBadNumberFramesToAvg { get; set; }
        public int methodPARKER { get; set; }
        public int method360 { get; set; }
        public int evsErrorNoTubeFile { get; set; }
        public int evsErrorTubeFileCorrupt { get; set; }
        public int evsErrorUnknownTube { get; set; }
        public int evsErrorConnectingToController { get; set; }
        public int FramesToAverage { get; set; }
        public int triggerBREATHHOLD { get; set; }
        public int triggerEDGE { get; set; }
        public int triggerINTERNAL { get; set; }
        public bool bAutomaticMode { get; set; }

        public int CheckErrors()
        {
            return 0;
        }

        public int Fluoro()
        {
            bFluoroHasBeenRun = true;
            return evsSuccess;
        }

        public void SetProtocolAir(float fAir)
        {
            air = fAir;
        }

        public void SetProtocolWater(float fWater)
        {
            water = fWater;
        }

        public void SetProtocolBoneHU(int lBoneHU)
        {
            boneHU = lBoneHU;
        }

        public double GetHalfDetectorWidth()
        {
            return detectorWidth / 2.0;
        }

        public int SetScanDirectory(string strScanDir)
        {
            scanDirectory = LocalPath(strScanDir);
            return Directory.Exists(scanDirectory) ? evsSuccess : evsErrorNoPath;
        }

        public int Scan()
        {
            if (acquisition.Enabled)
                return evsErrorSnappingImage;
            if (scanDirectory == null || !Directory.Exists(scanDirectory))
                return evsErrorNoPath;
            if (protocolViews < 1)
                return evsErrorBadNumFramesToCapture;
            if (FramesToAverage < 1)
                return evsErrorBadNumberFramesToAvg;

            frames.Clear();
            if (bScanBrightDarkFirst)
                QueueBrightAndDark();
            int beds = protocolBedInc > 0 && protocolBedNumPos > 1 ? protocolBedNumPos : 1;
            double increment = IncrementAngle > 0 ? IncrementAngle : 360.0 / protocolViews;
            for (int bed = 1; bed <= beds; bed++)
            {
                string directory = beds > 1 ? Path.Combine(scanDirectory, bed.ToString()) : scanDirectory;
                Directory.CreateDirectory(directory);
                WriteScanInfo(directory);
                if (beds > 1)
                    File.WriteAllText(Path.Combine(directory, "MultiBedMatrix.txt"), "1 0 0 0 0 1 0 0 0 0 1 " + Math.Round(protocolBedInc / PixelSize, 3).ToString(CultureInfo.InvariantCulture) + " 0 0 0 1\r\n");
                for (int view = 0; view < protocolViews; view++)
                    frames.Enqueue(new Frame { Kind = FrameKind.Projection, Path = Path.Combine(directory, "acq" + view.ToString("0000") + ".vff"), Angle = view * increment, Bed = bed });
            }
            if (beds > 1)
                WriteScanInfo(scanDirectory);
            if (!bScanBrightDarkFirst)
            {
                if (bAutomaticMode && bCaptureBright)
                    frames.Enqueue(new Frame { Kind = FrameKind.RemoveVial });
                QueueBrightAndDark();
            }
            framesTotal = frames.Count;
            framesDone = 0;
            stopRequested = false;
            scanStarted = DateTime.Now;
            acquisition.Start();
            return evsSuccess;
        }

        public int StopScanning()
        {
            stopRequested = true;
            return evsSuccess;
        }

        public int QuitProgram()
        {
            acquisition.Stop();
            frames.Clear();
            return evsSuccess;
        }

        public int HomeStages()
        {
            MagPosition = 0;
            BedPosition = 0;
            elevation = 0;
            return evsSuccess;
        }

        public int MoveStagesToStartingPositions()
        {
            MagPosition = protocolObjectPosition;
            BedPosition = 0;
            return evsSuccess;
        }

        public int AL_MoveMagToPosition(double dPositionOfMag)
        {
            MagPosition = dPositionOfMag;
            return evsSuccess;
        }

        public int AL_MoveElevationToPosition(double dElevation)
        {
            elevation = dElevation;
            return evsSuccess;
        }

        public int AL_HomeAndMoveElevationToPosition()
        {
            return evsSuccess;
        }

        public int HomeTheRotationStageCW()
        {
            return evsSuccess;
        }

        public int HomeTheRotationStageCCW()
        {
            return evsSuccess;
        }

        public int HomeTheMagnificationStageRight()
        {
            MagPosition = 0;
            return evsSuccess;
        }

        public int HomeTheMagnificationStageLeft()
        {
            MagPosition = 0;
            return evsSuccess;
        }

        public int HomeTheBedStageRight()
        {
            BedPosition = 0;
            return evsSuccess;
        }

        public int HomeTheBedStageLeft()
        {
            BedPosition = 0;
            return evsSuccess;
        }

        public int HomeTheElevationStageRight()
        {
            elevation = 0;
            return evsSuccess;
        }

        public int HomeTheElevationStageLeft()
        {
            elevation = 0;
            return evsSuccess;
        }

        public int HomeTheCentringStageRight()
        {
            return evsSuccess;
        }

        public int HomeTheCentringStageLeft()
        {
            return evsSuccess;
        }

        protected override void Disconnect()
        {
            acquisition.Stop();
        }

        private static string LocalPath(string path)
        {
            return path.Replace('\\', Path.DirectorySeparatorChar);
        }

        private void QueueBrightAndDark()
        {
            if (bCaptureBright)
                frames.Enqueue(new Frame { Kind = FrameKind.Bright, Path = Path.Combine(scanDirectory, "bright.vff") });
            if (bCaptureDark)
                frames.Enqueue(new Frame { Kind = FrameKind.Dark, Path = Path.Combine(scanDirectory, "dark.vff") });
        }

        private void acquisition_Tick(object sender, EventArgs e)
        {
            if (stopRequested || frames.Count == 0)
            {
                acquisition.Stop();
                int seconds = (int)(DateTime.Now - scanStarted).TotalSeconds;
                Raise(events => events.ScanFinished(seconds));
                return;
            }
            Frame frame = frames.Dequeue();
            if (frame.Kind == FrameKind.RemoveVial)
            {
                Raise(events => events.AL_RemoveVialFromScanner(0));
            }
            else
            {
                if (frame.Kind == FrameKind.Projection)
                    BedPosition = (frame.Bed - 1) * protocolBedInc;
                WriteFrame(frame);
            }
            framesDone++;
            int percentDone = framesDone * 10000 / framesTotal;
            Raise(events => events.UpdateCaptureProgress(percentDone));
        }

        private void WriteScanInfo(string directory)
        {
            int bin = Bin();
            File.WriteAllText(Path.Combine(directory, "full.center"), (detectorWidth / bin / 2.0).ToString(CultureInfo.InvariantCulture) + "\r\n");
            File.WriteAllText(Path.Combine(directory, "full.slice"), (detectorHeight / bin / 2).ToString(CultureInfo.InvariantCulture) + "\r\n");
            if (bCaptureBright)
                File.WriteAllText(Path.Combine(directory, "uAs"), protocolMA.ToString(CultureInfo.InvariantCulture) + "\r\n0\r\n0\r\n");
        }

        private int Bin()
        {
            return protocolBinMode == 2 || protocolBinMode == 4 ? protocolBinMode : 1;
        }

        /// <summary>A frame through the detector: dark + gain x bright x exp(-attenuation along the ray).</summary>
        private void WriteFrame(Frame frame)
        {
            int bin = Bin();
            int width = detectorWidth / bin, height = detectorHeight / bin;
            double cylinder = 0.3 * width, rod = 0.05 * width, rodDistance = 0.2 * width;
            double muCylinder = 1.5 / (2 * cylinder), muRod = 2 * muCylinder;
            double rodCentre = rodDistance * Math.Cos(frame.Angle * Math.PI / 180);
            byte[] data = new byte[width * height * 2];
            for (int v = 0; v < height; v++)
            {
                bool inPhantom = v >= 0.15 * height && v < 0.85 * height;
                for (int u = 0; u < width; u++)
                {
                    double dark = 100 + 5 * (u % 7);
                    double gain = 1 + 0.1 * Math.Sin(6 * Math.PI * u / width);
                    double value = dark;
                    if (frame.Kind != FrameKind.Dark)
                    {
                        double x = u + 0.5 - width / 2.0;
                        double attenuation = 0;
                        if (frame.Kind == FrameKind.Projection && inPhantom)
                            attenuation = muCylinder * Chord(cylinder, x) + muRod * Chord(rod, x - rodCentre);
                        value += gain * brightCounts * Math.Exp(-attenuation);
                    }
                    short count = (short)Math.Round(value);
                    data[2 * (v * width + u)] = (byte)(count >> 8);
                    data[2 * (v * width + u) + 1] = (byte)count;
                }
            }
            StringBuilder header = new StringBuilder("ncaa\n");
            header.Append("rank=2;\ntype=raster;\nformat=slice;\nbits=16;\nbands=1;\n");
            header.AppendFormat(CultureInfo.InvariantCulture, "size={0} {1};\norigin=0 0;\nelementsize={2};\n", width, height, PixelSize);
            header.AppendFormat(CultureInfo.InvariantCulture, "title={0};\nsubject={1};\n", sVFFTitle, sVFFSubject);
            header.AppendFormat(CultureInfo.InvariantCulture, "air={0};\nwater={1};\nbonehu={2};\nangle={3};\n", air, water, boneHU, frame.Angle);
            header.Append("\f\n");
            using (FileStream file = new FileStream(frame.Path, FileMode.Create, FileAccess.Write))
            {
                byte[] text = Encoding.ASCII.GetBytes(header.ToString());
                file.Write(text, 0, text.Length);
                file.Write(data, 0, data.Length);
            }
        }

        private static double Chord(double radius, double x)
        {
            return Math.Abs(x) < radius ? 2 * Math.Sqrt(radius * radius - x * x) : 0;
        }
    }
}
