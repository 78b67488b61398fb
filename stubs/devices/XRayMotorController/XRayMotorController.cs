// Stands in for the X-ray and motor controller control (the ActiveX control behind
// AxXRAYACTIVEXCONTROLLib.AxXRayActiveXControl, clsid 7fd23b6d-...), its serial link, its X-ray tube and its stepper
// motors. The link opens with evsConnectXray; the tube takes kV and uA within its range and goes on and off, and
// the monitors read what it gives; the door stays closed unless DoorOpen is set (the scanner's door, as a test
// opens it) and the panel switch on Automatic (the switch reads give 0 for closed, Automatic and on). Each motor keeps its position in steps and its move: moves run on the UI thread
// at their speed (evsMtrDone reads nonzero until the selected motor has arrived) and stop at an enabled limit
// switch; a limit switch reads 1 while its motor stands on it (Left is the CW end, Right the CCW end, 20000 steps
// either side of where the motor started). Homing moves to the switch at once. The stage calls select their motor
// (Magnification 0, Rotation 1, Elevation 2, Centring 3). Results: evsPASSED (0) or evsFAILURE (-1).
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using ActiveX;
using XRAYACTIVEXCONTROLLib;

namespace Devices
{
    /// <summary>
    /// A Windows Forms timer ticking every 50 ms moves all four motors together: each tick, every
    /// motor with steps left advances by its speed times 0.05 steps, at least 1 and never past its
    /// target, so the default 4000 steps/s gives 200 steps a tick, and the timer stops once no
    /// motor has steps left. Homing and the autoloader positioning calls skip the timer, setting
    /// the position at once and cancelling that motor's move, and every stage call also changes the
    /// selected motor.
    /// </summary>
    [Guid("7FD23B6D-D2C0-11D4-BD0F-00D0B7E139D3")]
    public class XRayMotorController : AxDevice<_DXRayActiveXControlEvents>, _DXRayActiveXControl
    {
        private const int passed = 0, failure = -1;
        private const short cw = 1, ccw = 0, fullStep = 0, halfStep = 1, motorLeft = cw, motorRight = ccw;
        private const double minKv = 20, maxKv = 90, minUa = 10, maxUa = 100;
        private const int limit = 20000, stepsPerMm = 400, stepsPerDegree = 100, defaultSpeed = 4000;
        private const int magMotor = 0, rotateMotor = 1, elevateMotor = 2, centreMotor = 3;

        private class Motor
        {
            public int Position, StepsToGo, Speed;
            public bool LeftLimitEnabled = true, RightLimitEnabled = true;
        }

        private readonly Motor[] motors = { new Motor(), new Motor(), new Motor(), new Motor() };
        private readonly Timer motion = new Timer();
        private bool linkOpen, xrayOn;
        private double kv = minKv, ua = minUa;
        private int selected;

        public XRayMotorController()
        {
            motion.Interval = 50;
            motion.Tick += new EventHandler(motion_Tick);
        }

        public int evsConnectXray()
        {
            linkOpen = true;
            return passed;
        }

        public void evsCloseComm()
        {
            linkOpen = false;
        }

        public int evsCheckSerialPort()
        {
            return linkOpen ? passed : failure;
        }

        public int evsWriteComm(int lLength, string sText)
        {
            return linkOpen ? passed : failure;
        }

        public int evsReadComm(int lLength, ref string sReply)
        {
            return linkOpen ? passed : failure;
        }

        public int evsFAILURE()
        {
            return failure;
        }

        public int evsPASSED()
        {
            return passed;
        }

        public double evsGetMaxKv()
        {
            return maxKv;
        }

        public double evsGetMinKv()
        {
            return minKv;
        }

        public double evsGetMaxMa()
        {
            return maxUa;
        }

        public double evsGetMinMa()
        {
            return minUa;
        }

        public void evsProgramKv(double kv)
        {
            if (linkOpen && kv >= minKv && kv <= maxKv)
                this.kv = kv;
        }

        public void evsProgramMa(double ma)
        {
            if (linkOpen && ma >= minUa && ma <= maxUa)
                ua = ma;
        }

        public double evsRefKvMonitor()
        {
            return linkOpen ? kv : 0;
        }

        public double evsRefMaMonitor()
        {
            return linkOpen ? ua : 0;
        }

        public double evsKvMonitor()
        {
            return linkOpen && xrayOn ? kv : 0;
        }

        public double evsMaMonitor()
        {
            return linkOpen && xrayOn ? ua : 0;
        }

        public int evsSwMaOrAu()
        {
            return 0;
        }

        public int evsSwMxrayOn()
        {
            return linkOpen && xrayOn ? 0 : 1;
        }

        public bool DoorOpen { get; set; }

        public int evsSwDr()
        {
            return DoorOpen ? 1 : 0;
        }

        public int evsXRayOn(double dKVp, double dMa)
        {
            return XRayTo(dKVp, dMa);
        }

        public int evsXRayGoTo(double dKVp, double dMa)
        {
            return XRayTo(dKVp, dMa);
        }

        public void evsRampUpWarmUp(double minKv, double minUa, double currKv, double currUa)
        {
            XRayTo(currKv, currUa);
        }

        public void evsRampDnWarmUp(double currKv, double currMa)
        {
            xrayOn = false;
        }

        public void evsXRayOff()
        {
            xrayOn = false;
        }

        public void evsXRayImmediateOff()
        {
            xrayOn = false;
        }

        public short CW()
        {
            return cw;
        }

        public short CCW()
        {
            return ccw;
        }

        public short FULLSTEP()
        {
            return fullStep;
        }

        public short HALFSTEP()
        {
            return halfStep;
        }

        public short MOTORLEFT()
        {
            return motorLeft;
        }

        public short MOTORRIGHT()
        {
            return motorRight;
        }

        public void evsChangeMot(short which_mot)
        {
            if (which_mot >= 0 && which_mot < motors.Length)
                selected = which_mot;
        }

        public short evsMtrChkLftLmt()
        {
            return (short)(motors[selected].Position >= limit ? 1 : 0);
        }

        public short evsMtrChkRgtLmt()
        {
            return (short)(motors[selected].Position <= -limit ? 1 : 0);
        }

        public void evsMtrLftLmtEnable()
        {
            motors[selected].LeftLimitEnabled = true;
        }

        public void evsMtrRgtLmtEnable()
        {
            motors[selected].RightLimitEnabled = true;
        }

        public void evsMtrLftLmtDisable()
        {
            motors[selected].LeftLimitEnabled = false;
        }

        public void evsMtrRgtLmtDisable()
        {
            motors[selected].RightLimitEnabled = false;
        }

        public void evsMtrRun(int mtr_Acc, int mtr_Spd_Min, int mtr_Spd_Max, int mtr_Step_Tot, short moveCW, short stepSize)
        {
            Run(selected, moveCW == cw ? mtr_Step_Tot : -mtr_Step_Tot, mtr_Spd_Max);
        }

        public short evsMtrDone()
        {
            return (short)(motors[selected].StepsToGo == 0 ? 0 : 1);
        }

        public void evsMtrStop()
        {
            motors[selected].StepsToGo = 0;
        }

        public void evsMtrShutDn()
        {
            foreach (Motor motor in motors)
                motor.StepsToGo = 0;
        }

        public int evsLinearStageMotion(int lDirection, int lStageMotorNumber, double dDistance_mm, short sStepSize)
        {
            return Run(lStageMotorNumber, Steps(lDirection, dDistance_mm * stepsPerMm), defaultSpeed);
        }

        public int evsRotationStageMotion(int lDirection, int lStageMotorNumber, double dDegreesToMove, short sStepSize)
        {
            return Run(lStageMotorNumber, Steps(lDirection, dDegreesToMove * stepsPerDegree), defaultSpeed);
        }

        public int evsRotationStageMotionAndSpeed(int lDirection, int lStageMotorNumber, double dDegreesToMove, short sStepSize, int lAcceleration, int lInitialSpeed, int lTopSpeed)
        {
            return Run(lStageMotorNumber, Steps(lDirection, dDegreesToMove * stepsPerDegree), lTopSpeed);
        }

        public int evsLeftLinearHome(int lWhichMotor)
        {
            return Home(lWhichMotor, limit);
        }

        public int evsRightLinearHome(short lWhichMotor)
        {
            return Home(lWhichMotor, -limit);
        }

        public int evsCWRotationHome(int lWhichMotor)
        {
            return Home(lWhichMotor, limit);
        }

        public int evsCCWRotationHome(int lWhichMotor)
        {
            return Home(lWhichMotor, -limit);
        }

        public int evsReadAllMotorNumberFiles()
        {
            return linkOpen ? passed : failure;
        }

        public int evsGetMotorNumberOfRotateStage()
        {
            return rotateMotor;
        }

        public int evsGetMotorNumberOfMagStage()
        {
            return magMotor;
        }

        public int evsGetMotorNumberOfElevateStage()
        {
            return elevateMotor;
        }

        public int evsGetMotorNumberOfCentreStage()
        {
            return centreMotor;
        }

        public int AL_HomeAndPositionMagStage(double dObjectPosition)
        {
            return Home(magMotor, -limit) == passed ? MoveTo(magMotor, dObjectPosition) : failure;
        }

        public int AL_HomeAndPositionElevationStage(double dElevationPosition)
        {
            return Home(elevateMotor, -limit) == passed ? MoveTo(elevateMotor, dElevationPosition) : failure;
        }

        public int AL_MoveMagStageToPosition(double dObjectPosition)
        {
            return MoveTo(magMotor, dObjectPosition);
        }

        public int AL_MoveElevationToPosition(double dElevationPosition)
        {
            return MoveTo(elevateMotor, dElevationPosition);
        }

        protected override void Disconnect()
        {
            motion.Stop();
        }

        private int XRayTo(double dKVp, double dMa)
        {
            if (!linkOpen || dKVp < minKv || dKVp > maxKv || dMa < minUa || dMa > maxUa)
                return failure;
            kv = dKVp;
            ua = dMa;
            xrayOn = true;
            return passed;
        }

        private static int Steps(int direction, double steps)
        {
            int count = (int)Math.Round(steps);
            return direction == cw ? count : -count;
        }

        private int Run(int motor, int steps, int speed)
        {
            if (!linkOpen || motor < 0 || motor >= motors.Length)
                return failure;
            selected = motor;
            motors[motor].StepsToGo = steps;
            motors[motor].Speed = Math.Max(speed, 1);
            motion.Start();
            return passed;
        }

        private int Home(int motor, int switchPosition)
        {
            if (!linkOpen || motor < 0 || motor >= motors.Length)
                return failure;
            selected = motor;
            motors[motor].StepsToGo = 0;
            motors[motor].Position = switchPosition;
            return passed;
        }

        /// <summary>An autoloader position in mm, from the CCW (right) switch where homing puts the stage.</summary>
        private int MoveTo(int motor, double mm)
        {
            if (!linkOpen)
                return failure;
            selected = motor;
            motors[motor].StepsToGo = 0;
            motors[motor].Position = Math.Min(limit, -limit + (int)Math.Round(mm * stepsPerMm));
            return passed;
        }

        private void motion_Tick(object sender, EventArgs e)
        {
            bool moving = false;
            foreach (Motor motor in motors)
            {
                if (motor.StepsToGo == 0)
                    continue;
                int step = Math.Sign(motor.StepsToGo) * Math.Min(Math.Abs(motor.StepsToGo), Math.Max(1, motor.Speed * motion.Interval / 1000));
                motor.Position += step;
                motor.StepsToGo -= step;
                if ((motor.LeftLimitEnabled && step > 0 && motor.Position >= limit) || (motor.RightLimitEnabled && step < 0 && motor.Position <= -limit))
                {
                    motor.Position = step > 0 ? limit : -limit;
                    motor.StepsToGo = 0;
                }
                moving |= motor.StepsToGo != 0;
            }
            if (!moving)
                motion.Stop();
        }
    }
}
