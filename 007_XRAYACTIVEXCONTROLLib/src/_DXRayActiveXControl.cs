/*
 * Declares the late-bound COM dispatch interface through which managed code drives an ActiveX
 * control for an X-ray source and its motorized stages. Each call goes through IDispatch, and its
 * DispId, not the member's name or position, picks what the control runs. The members fall into
 * groups that share the control's state. These are serial link setup and raw text exchange, kV and
 * mA readings and programming, stepper-motor runs with limit switches, and stage homing and
 * positioning. A last group of parameterless members return their values from the control instead
 * of defining them here.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XRAYACTIVEXCONTROLLib
{
	/// <summary>
	/// The Guid must match the dispinterface the control registers, or a control instance cannot be
	/// bound to this interface. InterfaceIsIDispatch with FDispatchable sends every call through
	/// Invoke, and FHidden keeps the interface out of type-library browsers.
	/// </summary>
	[ComImport]
	[Guid("7FD23B6B-D2C0-11D4-BD0F-00D0B7E139D3")]
	[TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable)]
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DXRayActiveXControl
	{
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(1)]
		int evsConnectXray();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)]
		void evsCloseComm();

		/// <summary>
		/// lLength is passed as its own int beside sText, so nothing on the managed side derives it
		/// from the string. The text is marshaled as a COM BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(3)]
		int evsWriteComm(int lLength, [MarshalAs(UnmanagedType.BStr)] string sText);

		/// <summary>
		/// sReply is passed by reference, so the text the control writes into it comes back to the
		/// caller's string.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(4)]
		int evsReadComm(int lLength, [MarshalAs(UnmanagedType.BStr)] ref string sReply);

		/// <summary>
		/// evsRefKvMonitor and evsKvMonitor are distinct DispIds (5 and 7). Each returns a double
		/// fetched from the control on every call, so the two readings can be taken independently.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(5)]
		double evsRefKvMonitor();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(6)]
		double evsRefMaMonitor();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(7)]
		double evsKvMonitor();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(8)]
		double evsMaMonitor();

		/// <summary>
		/// evsSwMaOrAu, evsSwMxrayOn and evsSwDr each return an int from the control; the interface
		/// itself attaches no meaning to the values.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(9)]
		int evsSwMaOrAu();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(10)]
		int evsSwMxrayOn();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(11)]
		int evsSwDr();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(12)]
		void evsXRayOff();

		/// <summary>
		/// which_mot is a 16-bit short. An int motor number such as those from the
		/// evsGetMotorNumberOf members has to be narrowed by the caller first.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(13)]
		void evsChangeMot(short which_mot);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(14)]
		short evsMtrChkLftLmt();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(15)]
		short evsMtrChkRgtLmt();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(16)]
		void evsMtrLftLmtEnable();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(17)]
		void evsMtrRgtLmtEnable();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(18)]
		void evsMtrLftLmtDisable();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(19)]
		void evsMtrRgtLmtDisable();

		/// <summary>
		/// The acceleration, both speeds and the step total are ints, while moveCW and stepSize are
		/// shorts. Because CW, CCW, FULLSTEP and HALFSTEP also return shorts, their results fit
		/// those two parameters without a cast.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(20)]
		void evsMtrRun(int mtr_Acc, int mtr_Spd_Min, int mtr_Spd_Max, int mtr_Step_Tot, short moveCW, short stepSize);

		/// <summary>
		/// evsMtrRun returns void, so any completion or status value for a run has to come from a
		/// separate call such as this one.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(21)]
		short evsMtrDone();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(22)]
		void evsMtrShutDn();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(23)]
		void evsMtrStop();

		/// <summary>
		/// FULLSTEP, HALFSTEP, CW, CCW, MOTORLEFT and MOTORRIGHT are methods rather than constants,
		/// so each value is read from the control at run time.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(24)]
		short FULLSTEP();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(25)]
		short HALFSTEP();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(26)]
		short CW();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(27)]
		short CCW();

		/// <summary>
		/// The distance is a double in millimetres, while the rotation calls take a double in
		/// degrees. Direction and motor number are ints here but shorts in evsMtrRun and
		/// evsChangeMot.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(28)]
		int evsLinearStageMotion(int lDirection, int lStageMotorNumber, double dDistance_mm, short sStepSize);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(29)]
		short MOTORLEFT();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(30)]
		short MOTORRIGHT();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(31)]
		int evsRotationStageMotion(int lDirection, int lStageMotorNumber, double dDegreesToMove, short sStepSize);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(32)]
		int evsLeftLinearHome(int lWhichMotor);

		/// <summary>
		/// Unlike the other three homing members, this one takes its motor number as a short, so an
		/// int motor number needs an explicit cast.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(33)]
		int evsRightLinearHome(short lWhichMotor);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(34)]
		int evsCCWRotationHome(int lWhichMotor);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(35)]
		int evsCWRotationHome(int lWhichMotor);

		/// <summary>
		/// Adds acceleration, initial speed and top speed to evsRotationStageMotion as ints. They
		/// come in the same order as mtr_Acc, mtr_Spd_Min and mtr_Spd_Max in evsMtrRun.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(36)]
		int evsRotationStageMotionAndSpeed(int lDirection, int lStageMotorNumber, double dDegreesToMove, short sStepSize, int lAcceleration, int lInitialSpeed, int lTopSpeed);

		/// <summary>
		/// evsReadAllMotorNumberFiles and the four evsGetMotorNumberOf members return ints. These
		/// match the int lStageMotorNumber and lWhichMotor parameters of the stage calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(37)]
		int evsReadAllMotorNumberFiles();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(38)]
		int evsGetMotorNumberOfRotateStage();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(39)]
		int evsGetMotorNumberOfMagStage();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(40)]
		int evsGetMotorNumberOfElevateStage();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(41)]
		int evsGetMotorNumberOfCentreStage();

		/// <summary>
		/// evsXRayOn and evsXRayGoTo share the (dKVp, dMa) signature and return an int. evsXRayOff
		/// and evsXRayImmediateOff take nothing and return void.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(42)]
		int evsXRayOn(double dKVp, double dMa);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(43)]
		int evsFAILURE();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(44)]
		int evsPASSED();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(45)]
		int evsCheckSerialPort();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(46)]
		double evsGetMaxKv();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(47)]
		double evsGetMinKv();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(48)]
		double evsGetMaxMa();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(49)]
		double evsGetMinMa();

		/// <summary>
		/// evsProgramKv and evsProgramMa each set one double and return void, so these calls bring
		/// back no status.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(50)]
		void evsProgramKv(double kv);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(51)]
		void evsProgramMa(double ma);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(52)]
		void evsRampDnWarmUp(double currKv, double currMa);

		/// <summary>
		/// Takes a minimum pair and a current pair, with the current given through minUa and
		/// currUa, while evsRampDnWarmUp takes only the current kV and mA.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(53)]
		void evsRampUpWarmUp(double minKv, double minUa, double currKv, double currUa);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(54)]
		int evsXRayGoTo(double dKVp, double dMa);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(55)]
		void evsXRayImmediateOff();

		/// <summary>
		/// Each AL_ member takes one double position and returns an int. The HomeAndPosition pair
		/// and the MoveTo pair have separate DispIds, so moving to a position and homing before it
		/// are different calls.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(56)]
		int AL_HomeAndPositionMagStage(double dObjectPosition);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(57)]
		int AL_HomeAndPositionElevationStage(double dElevationPosition);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(58)]
		int AL_MoveMagStageToPosition(double dObjectPosition);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(59)]
		int AL_MoveElevationToPosition(double dElevationPosition);
	}
}
