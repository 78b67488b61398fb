/*
 * Exposes an ActiveX control to Windows Forms by keeping the control's dispatch interface in ocx
 * and forwarding each public method to it with the same arguments and result. The interface
 * arrives through AttachInterfaces, which casts the object returned by GetOcx() into ocx.
 * CreateSink then hooks an event multicaster to the control's event interface through a connection
 * point cookie, and DetachSink disconnects that cookie. CreateSink needs ocx set first, because it
 * passes ocx as the event source. Until ocx is set, every forwarding method throws
 * InvalidActiveXStateException naming itself, and all three overrides swallow any exception they
 * meet.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;

namespace AxXRAYACTIVEXCONTROLLib
{
	/// <summary>
	/// This class wraps the ActiveX control XRAYACTIVEXCONTROLLib.XRayActiveXControl and re-exposes its properties and methods
	/// as a Windows Forms control
	/// </summary>
	[DesignTimeVisible(true),System.Windows.Forms.AxHost.ClsidAttribute("{7fd23b6d-d2c0-11d4-bd0f-00d0b7e139d3}")]
	public class AxXRayActiveXControl : ActiveX.AxContainer
	{
		/// <summary>
		/// Typed handle on the live control, null until AttachInterfaces casts successfully; every
		/// public method below tests it before forwarding, so this null state is what callers see
		/// as InvalidActiveXStateException.
		/// </summary>
		private XRAYACTIVEXCONTROLLib._DXRayActiveXControl ocx;
		/// <summary>
		/// Receiver object handed to the connection point in CreateSink; it keeps a back reference
		/// to this wrapper.
		/// </summary>
		private AxXRayActiveXControlEventMulticaster eventMulticaster;
		/// <summary>
		/// Connection point link created in CreateSink and disconnected in DetachSink; it stays
		/// null if CreateSink failed before assigning it.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

		/// <summary>
		/// The CLSID string given to the base constructor is the same value as the ClsidAttribute
		/// on the class, so the design-time attribute and the runtime base agree on which control
		/// is meant.
		/// </summary>
		public AxXRayActiveXControl() : base("7fd23b6d-d2c0-11d4-bd0f-00d0b7e139d3") 
		{
		}

		/// <summary>
		/// Every wrapper follows the same two steps: throw if ocx is still null, otherwise call the
		/// same-named member on ocx and return its result untouched. Nothing is validated,
		/// converted or cached here, so a position such as 12.5 reaches the control as exactly
		/// 12.5.
		/// </summary>
		public virtual int AL_MoveElevationToPosition(double dElevationPosition) 
		{
			if (ocx == null) 
			{
				// The exception carries the method name and MethodInvoke, so a caller can tell
				// which call came too early, before the control's interface was attached.
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AL_MoveElevationToPosition", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AL_MoveElevationToPosition(dElevationPosition);
		}

		public virtual int AL_MoveMagStageToPosition(double dObjectPosition) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AL_MoveMagStageToPosition", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AL_MoveMagStageToPosition(dObjectPosition);
		}

		/// <summary>
		/// Same guard-then-forward shape as the move methods; any homing behaviour belongs to the
		/// control, not to this wrapper.
		/// </summary>
		public virtual int AL_HomeAndPositionElevationStage(double dElevationPosition) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AL_HomeAndPositionElevationStage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AL_HomeAndPositionElevationStage(dElevationPosition);
		}

		public virtual int AL_HomeAndPositionMagStage(double dObjectPosition) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AL_HomeAndPositionMagStage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.AL_HomeAndPositionMagStage(dObjectPosition);
		}

		/// <summary>
		/// Returns nothing, so a caller gets no status from this call; only the null guard can fail
		/// on the managed side.
		/// </summary>
		public virtual void evsXRayImmediateOff() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsXRayImmediateOff", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsXRayImmediateOff();
		}

		/// <summary>
		/// kV and mA values pass through unchecked, so evsXRayGoTo(50.0, 0.1) sends exactly 50.0
		/// and 0.1. Nothing here compares them with evsGetMinKv/evsGetMaxKv or
		/// evsGetMinMa/evsGetMaxMa; a caller that wants bounds must query those methods itself.
		/// </summary>
		public virtual int evsXRayGoTo(double dKVp, double dMa) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsXRayGoTo", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsXRayGoTo(dKVp, dMa);
		}

		/// <summary>
		/// Four values are forwarded in the order minKv, minUa, currKv, currUa; swapping arguments
		/// at a call site compiles silently because all four are double.
		/// </summary>
		public virtual void evsRampUpWarmUp(double minKv, double minUa, double currKv, double currUa) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsRampUpWarmUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsRampUpWarmUp(minKv, minUa, currKv, currUa);
		}

		public virtual void evsRampDnWarmUp(double currKv, double currMa) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsRampDnWarmUp", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsRampDnWarmUp(currKv, currMa);
		}

		public virtual void evsProgramMa(double ma) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsProgramMa", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsProgramMa(ma);
		}

		public virtual void evsProgramKv(double kv) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsProgramKv", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsProgramKv(kv);
		}

		/// <summary>
		/// The four getters below return doubles straight from the control; each call re-queries
		/// the control, as no value is stored in this class.
		/// </summary>
		public virtual double evsGetMinMa() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMinMa", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMinMa();
		}

		public virtual double evsGetMaxMa() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMaxMa", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMaxMa();
		}

		public virtual double evsGetMinKv() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMinKv", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMinKv();
		}

		public virtual double evsGetMaxKv() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMaxKv", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMaxKv();
		}

		public virtual int evsCheckSerialPort() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsCheckSerialPort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsCheckSerialPort();
		}

		/// <summary>
		/// Returns an int straight from the control and takes no arguments.
		/// </summary>
		public virtual int evsPASSED() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsPASSED", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsPASSED();
		}

		public virtual int evsFAILURE() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsFAILURE", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsFAILURE();
		}

		public virtual int evsXRayOn(double dKVp, double dMa) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsXRayOn", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsXRayOn(dKVp, dMa);
		}

		/// <summary>
		/// The four motor-number getters return plain ints from the control; the wrapper keeps no
		/// mapping of its own between stages and motors.
		/// </summary>
		public virtual int evsGetMotorNumberOfCentreStage() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMotorNumberOfCentreStage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMotorNumberOfCentreStage();
		}

		public virtual int evsGetMotorNumberOfElevateStage() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMotorNumberOfElevateStage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMotorNumberOfElevateStage();
		}

		public virtual int evsGetMotorNumberOfMagStage() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMotorNumberOfMagStage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMotorNumberOfMagStage();
		}

		public virtual int evsGetMotorNumberOfRotateStage() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsGetMotorNumberOfRotateStage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsGetMotorNumberOfRotateStage();
		}

		public virtual int evsReadAllMotorNumberFiles() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsReadAllMotorNumberFiles", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsReadAllMotorNumberFiles();
		}

		/// <summary>
		/// All seven arguments go through in declaration order. sStepSize is a short, matching the
		/// short returned by HALFSTEP() and FULLSTEP(), so those results can be passed without a
		/// cast.
		/// </summary>
		public virtual int evsRotationStageMotionAndSpeed(int lDirection, int lStageMotorNumber, double dDegreesToMove, short sStepSize, int lAcceleration, int lInitialSpeed, int lTopSpeed) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsRotationStageMotionAndSpeed", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsRotationStageMotionAndSpeed(lDirection, lStageMotorNumber, dDegreesToMove, sStepSize, lAcceleration, lInitialSpeed, lTopSpeed);
		}

		public virtual int evsCWRotationHome(int lWhichMotor) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsCWRotationHome", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsCWRotationHome(lWhichMotor);
		}

		public virtual int evsCCWRotationHome(int lWhichMotor) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsCCWRotationHome", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsCCWRotationHome(lWhichMotor);
		}

		/// <summary>
		/// Unlike evsLeftLinearHome, this takes a short even though the parameter carries the same
		/// l prefix, so an int motor number needs an explicit cast here; a value outside short's
		/// range cannot be passed.
		/// </summary>
		public virtual int evsRightLinearHome(short lWhichMotor) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsRightLinearHome", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsRightLinearHome(lWhichMotor);
		}

		public virtual int evsLeftLinearHome(int lWhichMotor) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsLeftLinearHome", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsLeftLinearHome(lWhichMotor);
		}

		public virtual int evsRotationStageMotion(int lDirection, int lStageMotorNumber, double dDegreesToMove, short sStepSize) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsRotationStageMotion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsRotationStageMotion(lDirection, lStageMotorNumber, dDegreesToMove, sStepSize);
		}

		/// <summary>
		/// MOTORRIGHT, MOTORLEFT, CCW, CW, HALFSTEP and FULLSTEP all take no arguments and return a
		/// short fetched from the control on each call, so they still throw while ocx is null.
		/// </summary>
		public virtual short MOTORRIGHT() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MOTORRIGHT", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.MOTORRIGHT();
		}

		public virtual short MOTORLEFT() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MOTORLEFT", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.MOTORLEFT();
		}

		/// <summary>
		/// Shares its parameter layout with evsRotationStageMotion; dDistance_mm is forwarded
		/// unchanged, with no unit conversion in this class.
		/// </summary>
		public virtual int evsLinearStageMotion(int lDirection, int lStageMotorNumber, double dDistance_mm, short sStepSize) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsLinearStageMotion", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsLinearStageMotion(lDirection, lStageMotorNumber, dDistance_mm, sStepSize);
		}

		/// <summary>
		/// A short result such as the one returned here widens implicitly to int, so it can be
		/// passed as the int lDirection of the stage-motion methods.
		/// </summary>
		public virtual short CCW() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CCW", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CCW();
		}

		public virtual short CW() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CW", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.CW();
		}

		public virtual short HALFSTEP() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("HALFSTEP", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.HALFSTEP();
		}

		public virtual short FULLSTEP() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("FULLSTEP", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.FULLSTEP();
		}

		public virtual void evsMtrStop() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrStop", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsMtrStop();
		}

		public virtual void evsMtrShutDn() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrShutDn", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsMtrShutDn();
		}

		public virtual short evsMtrDone() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrDone", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsMtrDone();
		}

		/// <summary>
		/// Six values go through in order; moveCW and stepSize are shorts, the same type that CW(),
		/// CCW(), HALFSTEP() and FULLSTEP() return.
		/// </summary>
		public virtual void evsMtrRun(int mtr_Acc, int mtr_Spd_Min, int mtr_Spd_Max, int mtr_Step_Tot, short moveCW, short stepSize) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrRun", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsMtrRun(mtr_Acc, mtr_Spd_Min, mtr_Spd_Max, mtr_Step_Tot, moveCW, stepSize);
		}

		/// <summary>
		/// The four limit enable/disable methods return nothing; evsMtrChkRgtLmt and
		/// evsMtrChkLftLmt below are the only members here that report limit state back as a short.
		/// </summary>
		public virtual void evsMtrRgtLmtDisable() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrRgtLmtDisable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsMtrRgtLmtDisable();
		}

		public virtual void evsMtrLftLmtDisable() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrLftLmtDisable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsMtrLftLmtDisable();
		}

		public virtual void evsMtrRgtLmtEnable() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrRgtLmtEnable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsMtrRgtLmtEnable();
		}

		public virtual void evsMtrLftLmtEnable() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrLftLmtEnable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsMtrLftLmtEnable();
		}

		public virtual short evsMtrChkRgtLmt() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrChkRgtLmt", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsMtrChkRgtLmt();
		}

		public virtual short evsMtrChkLftLmt() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMtrChkLftLmt", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsMtrChkLftLmt();
		}

		/// <summary>
		/// which_mot is a short here, while evsCWRotationHome, evsCCWRotationHome and
		/// evsLeftLinearHome take an int motor number.
		/// </summary>
		public virtual void evsChangeMot(short which_mot) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsChangeMot", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsChangeMot(which_mot);
		}

		public virtual void evsXRayOff() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsXRayOff", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsXRayOff();
		}

		public virtual int evsSwDr() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsSwDr", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsSwDr();
		}

		public virtual int evsSwMxrayOn() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsSwMxrayOn", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsSwMxrayOn();
		}

		public virtual int evsSwMaOrAu() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsSwMaOrAu", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsSwMaOrAu();
		}

		/// <summary>
		/// The monitor readers return doubles from the control on each call; nothing is averaged or
		/// stored here.
		/// </summary>
		public virtual double evsMaMonitor() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsMaMonitor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsMaMonitor();
		}

		public virtual double evsKvMonitor() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsKvMonitor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsKvMonitor();
		}

		public virtual double evsRefMaMonitor() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsRefMaMonitor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsRefMaMonitor();
		}

		public virtual double evsRefKvMonitor() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsRefKvMonitor", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsRefKvMonitor();
		}

		/// <summary>
		/// sReply is passed by reference, so the text the control writes into it is returned to the
		/// caller beside the int result.
		/// </summary>
		public virtual int evsReadComm(int lLength, ref string sReply) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsReadComm", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			// If ocx is null the exception is thrown before this line, so the caller's sReply
			// keeps whatever value it held.
			return ocx.evsReadComm(lLength, ref sReply);
		}

		/// <summary>
		/// lLength and sText are forwarded separately and never compared, so calling with "ABC" and
		/// 5 sends both values unchanged.
		/// </summary>
		public virtual int evsWriteComm(int lLength, string sText) 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsWriteComm", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsWriteComm(lLength, sText);
		}

		public virtual void evsCloseComm() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsCloseComm", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			ocx.evsCloseComm();
		}

		public virtual int evsConnectXray() 
		{
			if (ocx == null) 
			{
				throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsConnectXray", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			}
			return ocx.evsConnectXray();
		}

		/// <summary>
		/// An override, so the base class decides when it runs. It needs ocx already set, because
		/// ocx is passed as the source whose event interface the cookie connects to.
		/// </summary>
		protected override void CreateSink() 
		{
			try 
			{
				eventMulticaster = new AxXRayActiveXControlEventMulticaster(this);
				// The connection point is opened for the _DXRayActiveXControlEvents interface,
				// which is the interface the multicaster implements.
				cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(XRAYACTIVEXCONTROLLib._DXRayActiveXControlEvents));
			}
			catch (System.Exception) 
			{
			}
		}

		/// <summary>
		/// If CreateSink failed before assigning cookie, cookie is null and Disconnect throws. The
		/// empty catch absorbs that throw and any failure from Disconnect itself.
		/// </summary>
		protected override void DetachSink() 
		{
			try 
			{
				cookie.Disconnect();
			}
			catch (System.Exception) 
			{
			}
		}

		/// <summary>
		/// The cast fixes ocx to the control's dispatch interface. If GetOcx fails or returns
		/// another type, the exception is swallowed and ocx stays null, so every public method
		/// keeps throwing InvalidActiveXStateException.
		/// </summary>
		protected override void AttachInterfaces() 
		{
			try 
			{
				ocx = (XRAYACTIVEXCONTROLLib._DXRayActiveXControl) GetOcx();
			}
			catch (System.Exception) 
			{
			}
		}

	}

	/// <summary>
	///Summary description for XRayActiveXControlEventMulticaster
	/// </summary>
	public class AxXRayActiveXControlEventMulticaster : XRAYACTIVEXCONTROLLib._DXRayActiveXControlEvents 
	{
		/// <summary>
		/// Back reference to the wrapper, set once in the constructor and not read anywhere in this
		/// class body.
		/// </summary>
		private AxXRayActiveXControl parent;

		/// <summary>
		/// Stores the wrapper passed in by CreateSink; a null argument is stored as given, since
		/// nothing checks it.
		/// </summary>
		public AxXRayActiveXControlEventMulticaster(AxXRayActiveXControl parent) 
		{
			this.parent = parent;
		}

	}
}
