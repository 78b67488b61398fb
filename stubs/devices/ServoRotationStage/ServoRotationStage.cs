// Stands in for the RS-9 servo rotation stage control (the ActiveX control behind
// AxSERVOROTATIONRS9Lib.AxServoRotationRS9, clsid cbf2eaef-...) and its stage: a rotary axis of 1000 steps a degree
// between a CCW limit switch (0) and a CW limit switch (370 degrees on), with a home mark 5 degrees from the CCW end.
// Positions are read from the origin the last homing set (CCW, CW or the true home mark; before any homing, where
// the stage stood at Initialize). Waiting moves end before they return; the others run at 40 degrees a second on
// the UI thread and can be stopped and continued. A move is cut at a limit switch, which then reads 1.
// Results: 0 done, -1 when the link is closed or the motor disabled.
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using ActiveX;
using SERVOROTATIONRS9Lib;

namespace Devices
{
    [Guid("CBF2EAEF-0D0E-11D6-8E8C-00B0D0ABB031")]
    public class ServoRotationStage : AxDevice<_DServoRotationRS9Events>, _DServoRotationRS9
    {
        private const int stepsPerDegree = 1000;
        private const int ccwLimit = 0, cwLimit = 370 * stepsPerDegree, homeMark = 5 * stepsPerDegree;
        private const int stepsPerTick = 2 * stepsPerDegree;

        private readonly Timer motion = new Timer();
        private bool linkOpen, enabled, homed, stopped;
        private int position = 180 * stepsPerDegree, origin, target;

        public ServoRotationStage()
        {
            motion.Interval = 50;
            motion.Tick += new EventHandler(motion_Tick);
        }

        public int ServoRotationInitialize()
        {
            linkOpen = true;
            enabled = true;
            if (!homed)
                origin = position;
            target = position;
            return 0;
        }

        public int ServoRotationCloseComm()
        {
            motion.Stop();
            target = position;
            linkOpen = false;
            return 0;
        }

        public int ServoRotationHomeCCW()
        {
            return Home(ccwLimit);
        }

        public int ServoRotationHomeCW()
        {
            return Home(cwLimit);
        }

        public int ServoRotationHomeTrue()
        {
            return Home(homeMark);
        }

        public int ServoRotationStageMotionInDeg(float fDistance)
        {
            return Move(origin + Steps(fDistance), true);
        }

        public int servoRotationStageMotionInSteps(int lDistance)
        {
            return Move(origin + lDistance, true);
        }

        public int StageMotionInDegNoWaiting(float fDistance)
        {
            return Move(origin + Steps(fDistance), false);
        }

        public int StageMotionInStepsNoWaiting(int lDistance)
        {
            return Move(origin + lDistance, false);
        }

        public int StageMotionInDegreesIncremental(float fDistance)
        {
            return Move(target + Steps(fDistance), true);
        }

        public int StageMotionInStepsIncremental(int lDistance)
        {
            return Move(target + lDistance, true);
        }

        public int StageMotionInDegIncrNoWaiting(float fDistance)
        {
            return Move(target + Steps(fDistance), false);
        }

        public int StageMotionInStepsIncrNoWaiting(int lDistance)
        {
            return Move(target + lDistance, false);
        }

        public int ServoRotationDisable()
        {
            if (!linkOpen)
                return -1;
            motion.Stop();
            target = position;
            enabled = false;
            return 0;
        }

        public int servoRotationEnable()
        {
            if (!linkOpen)
                return -1;
            enabled = true;
            return 0;
        }

        public int servoRotationStop()
        {
            if (!linkOpen)
                return -1;
            motion.Stop();
            stopped = true;
            return 0;
        }

        public int ServoRotationContinue()
        {
            if (!linkOpen || !enabled)
                return -1;
            stopped = false;
            if (position != target)
                motion.Start();
            return 0;
        }

        public float ServoRotationGetAbsPosInDegrees()
        {
            return (float)(position - origin) / stepsPerDegree;
        }

        public int servoRotationGetAbsPosInSteps()
        {
            return position - origin;
        }

        public int ServoRotationHasMotorBeenHomed()
        {
            return homed ? 1 : 0;
        }

        public int ServoRotationCCWLimitSwitch()
        {
            return position <= ccwLimit ? 1 : 0;
        }

        public int ServoRotationCWLimitSwitch()
        {
            return position >= cwLimit ? 1 : 0;
        }

        protected override void Disconnect()
        {
            motion.Stop();
        }

        private static int Steps(float degrees)
        {
            return (int)Math.Round(degrees * stepsPerDegree);
        }

        private int Home(int switchPosition)
        {
            if (!linkOpen || !enabled)
                return -1;
            motion.Stop();
            stopped = false;
            position = target = origin = switchPosition;
            homed = true;
            return 0;
        }

        private int Move(int to, bool waiting)
        {
            if (!linkOpen || !enabled)
                return -1;
            target = Math.Max(ccwLimit, Math.Min(cwLimit, to));
            stopped = false;
            if (waiting)
            {
                motion.Stop();
                position = target;
            }
            else if (position != target)
            {
                motion.Start();
            }
            return 0;
        }

        private void motion_Tick(object sender, EventArgs e)
        {
            int left = target - position;
            position += Math.Sign(left) * Math.Min(Math.Abs(left), stepsPerTick);
            if (position == target)
                motion.Stop();
        }
    }
}
