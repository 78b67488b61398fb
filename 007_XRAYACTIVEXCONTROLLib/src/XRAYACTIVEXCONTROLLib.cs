/*
 * Declares the .NET interop types for a COM ActiveX control. XRayActiveXControlClass is a
 * ComImport coclass whose extern methods have no managed bodies, so the runtime forwards each call
 * to the COM object through the interfaces the class lists. The event provider holds the object's
 * connection-point container, which it receives in its constructor. Init then looks up one
 * connection point in that container and creates an empty list for sink helpers, so the
 * constructor must run before Init. The sink helper carries a cookie field that starts at zero.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace XRAYACTIVEXCONTROLLib {
  
  /// <summary>
  /// With ClassInterfaceType.None, no class interface is generated, so COM sees this sink only
  /// through the events interface it implements.
  /// </summary>
  [ClassInterface(ClassInterfaceType.None)]
  sealed class _DXRayActiveXControlEvents_SinkHelper:
      _DXRayActiveXControlEvents
  {
    /// <summary>
    /// Starts at zero. In the connection-point pattern, a cookie identifies one sink's Advise
    /// registration so that it can later be removed with Unadvise.
    /// </summary>
    public int  m_dwCookie = 0;
  }

  /// <summary>
  /// Wraps the control's connection-point container. Its fields fill in a fixed order: the
  /// constructor sets the container, and Init then sets the connection point and the sink list.
  /// </summary>
  sealed class _DXRayActiveXControlEvents_EventProvider: 
      _DXRayActiveXControlEvents_Event, IDisposable
  {

    /// <summary>
    /// Set only by the constructor and read by Init. If it is still null when Init runs, the
    /// FindConnectionPoint call throws a NullReferenceException.
    /// </summary>
    System.Runtime.InteropServices.UCOMIConnectionPointContainer
        m_ConnectionPointContainer = null;

    /// <summary>
    /// Stays null until Init runs, and Init replaces it with a new, empty list on every call.
    /// </summary>
    System.Collections.ArrayList  
        m_aEventSinkHelpers = null;
    
    /// <summary>
    /// Stays null until Init stores the connection point that the container returned for the GUID
    /// in Init.
    /// </summary>
    System.Runtime.InteropServices.UCOMIConnectionPoint
        m_ConnectionPoint = null;

    /// <summary>
    /// Needs the constructor to have set m_ConnectionPointContainer first. Each call replaces both
    /// the connection point and the sink list, so any helpers already in the list are dropped from
    /// it.
    /// </summary>
    void Init() {

      System.Runtime.InteropServices.UCOMIConnectionPoint  connectionPoint = null;
	      
      // FindConnectionPoint takes the GUID by ref, so it has to be held in a local variable rather
      // than passed as a temporary.
      Guid guid = new Guid("7FD23B6C-D2C0-11D4-BD0F-00D0B7E139D3");

      // Asks the container for the connection point that matches this interface GUID and returns
      // it through the out parameter.
      m_ConnectionPointContainer.FindConnectionPoint(
                          ref guid, out connectionPoint);

      m_ConnectionPoint = connectionPoint;

      m_aEventSinkHelpers = new System.Collections.ArrayList();

    }
  
    

    /// <summary>
    /// Performs no lookup itself and only stores the container. A null argument passes the cast and
    /// only fails later, in Init. An object that does not implement the container interface makes
    /// the cast throw InvalidCastException.
    /// </summary>
    public _DXRayActiveXControlEvents_EventProvider(object container) 
    {
      m_ConnectionPointContainer =
	      (System.Runtime.InteropServices.UCOMIConnectionPointContainer)container;
    }
  
    /// <summary>
    /// Only tells the garbage collector to skip finalization for this object. No fields are cleared
    /// and no COM call is made.
    /// </summary>
    public void Dispose() {
      System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// ComImport with this GUID makes creating the class create the registered COM object.
  /// TypeLibType marks it as creatable and as a control.
  /// </summary>
  [Guid("7FD23B6D-D2C0-11D4-BD0F-00D0B7E139D3")]
  [ComSourceInterfaces("XRAYACTIVEXCONTROLLib._DXRayActiveXControlEvents\0\0")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
  [ClassInterface(ClassInterfaceType.None)]
  [ComImport()]
  public class XRayActiveXControlClass: 
            _DXRayActiveXControl,
            XRayActiveXControl,
            _DXRayActiveXControlEvents_Event
  {
  
    /// <summary>
    /// Each DispId below is the dispatch identifier for its member, and the runtime supplies every
    /// body (InternalCall, MethodCodeType.Runtime). PreserveSig keeps each signature exactly as
    /// declared, so the int, short or double result shown is the value the caller gets back.
    /// </summary>
    [DispId(1)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsConnectXray();
    
    /// <summary>
    /// Declared void, so any outcome of the call is not returned to the caller.
    /// </summary>
    [DispId(2)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsCloseComm();
    
    /// <summary>
    /// The text is marshaled as a BSTR, and lLength is passed alongside it as a separate int. The
    /// two are independent arguments that the caller sets.
    /// </summary>
    [DispId(3)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsWriteComm(
      int lLength, 
      [MarshalAs(UnmanagedType.BStr)] string sText);
    
    /// <summary>
    /// sReply is marshaled as a BSTR by reference, so the COM side can replace the caller's string.
    /// The caller sees the new value in its variable after the call.
    /// </summary>
    [DispId(4)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsReadComm(
      int lLength, 
      [MarshalAs(UnmanagedType.BStr)] ref string sReply);
    
    /// <summary>
    /// This method and the next three take no arguments and return a double, so each call fetches a
    /// fresh value from the control rather than a cached one.
    /// </summary>
    [DispId(5)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsRefKvMonitor();
    
    [DispId(6)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsRefMaMonitor();
    
    [DispId(7)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsKvMonitor();
    
    [DispId(8)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsMaMonitor();
    
    /// <summary>
    /// This method and the next two take no arguments and return an int result.
    /// </summary>
    [DispId(9)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsSwMaOrAu();
    
    [DispId(10)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsSwMxrayOn();
    
    [DispId(11)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsSwDr();
    
    [DispId(12)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsXRayOff();
    
    /// <summary>
    /// which_mot is a 16-bit short. A caller holding an int motor number must narrow it before
    /// passing it in.
    /// </summary>
    [DispId(13)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsChangeMot(short which_mot);
    
    /// <summary>
    /// This check and the next return a short. The four void enable and disable members that follow
    /// take no motor argument, so they act on whatever the control has selected.
    /// </summary>
    [DispId(14)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short evsMtrChkLftLmt();
    
    [DispId(15)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short evsMtrChkRgtLmt();
    
    [DispId(16)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsMtrLftLmtEnable();
    
    [DispId(17)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsMtrRgtLmtEnable();
    
    [DispId(18)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsMtrLftLmtDisable();
    
    [DispId(19)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsMtrRgtLmtDisable();
    
    /// <summary>
    /// Takes four int motion values, then two short flags. moveCW and stepSize are short, the same
    /// type that CW, CCW, FULLSTEP and HALFSTEP return below, so the results of those calls can be
    /// passed straight in.
    /// </summary>
    [DispId(20)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsMtrRun(
      int mtr_Acc, 
      int mtr_Spd_Min, 
      int mtr_Spd_Max, 
      int mtr_Step_Tot, 
      short moveCW, 
      short stepSize);
    
    /// <summary>
    /// Returns a short, so a caller waiting on a move must call it again each time it wants a new
    /// answer.
    /// </summary>
    [DispId(21)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short evsMtrDone();
    
    [DispId(22)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsMtrShutDn();
    
    [DispId(23)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsMtrStop();
    
    /// <summary>
    /// FULLSTEP, HALFSTEP, CW and CCW are dispatch calls rather than managed constants, so each
    /// read is a round trip to the control.
    /// </summary>
    [DispId(24)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short FULLSTEP();
    
    [DispId(25)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short HALFSTEP();
    
    [DispId(26)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short CW();
    
    [DispId(27)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short CCW();
    
    /// <summary>
    /// lDirection and lStageMotorNumber are ints, the distance is a double in the unit its name
    /// gives, and sStepSize is a short.
    /// </summary>
    [DispId(28)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsLinearStageMotion(
      int lDirection, 
      int lStageMotorNumber, 
      double dDistance_mm, 
      short sStepSize);
    
    /// <summary>
    /// MOTORLEFT and MOTORRIGHT return short, while lDirection in the stage-motion methods is an
    /// int. Passing one of these values there widens it implicitly.
    /// </summary>
    [DispId(29)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short MOTORLEFT();
    
    [DispId(30)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern short MOTORRIGHT();
    
    /// <summary>
    /// Has the same argument layout as evsLinearStageMotion, except that the double is an angle in
    /// degrees rather than a distance.
    /// </summary>
    [DispId(31)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsRotationStageMotion(
      int lDirection, 
      int lStageMotorNumber, 
      double dDegreesToMove, 
      short sStepSize);
    
    [DispId(32)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsLeftLinearHome(int lWhichMotor);
    
    /// <summary>
    /// Unlike the other homing calls, this one takes its motor argument as a short, so an int motor
    /// number must be narrowed before the call.
    /// </summary>
    [DispId(33)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsRightLinearHome(short lWhichMotor);
     
    [DispId(34)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsCCWRotationHome(int lWhichMotor);
    
    [DispId(35)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsCWRotationHome(int lWhichMotor);
    
    /// <summary>
    /// Extends evsRotationStageMotion with three trailing int values for acceleration, initial
    /// speed and top speed.
    /// </summary>
    [DispId(36)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsRotationStageMotionAndSpeed(
      int lDirection, 
      int lStageMotorNumber, 
      double dDegreesToMove, 
      short sStepSize, 
      int lAcceleration, 
      int lInitialSpeed, 
      int lTopSpeed);
    
    [DispId(37)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsReadAllMotorNumberFiles();
    
    /// <summary>
    /// The four evsGetMotorNumberOf members below each return an int motor number for one named
    /// stage. These can serve as the lStageMotorNumber or lWhichMotor arguments above, which are
    /// also ints (except evsRightLinearHome, which takes a short).
    /// </summary>
    [DispId(38)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsGetMotorNumberOfRotateStage();
    
    [DispId(39)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsGetMotorNumberOfMagStage();
    
    [DispId(40)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsGetMotorNumberOfElevateStage();
    
    [DispId(41)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsGetMotorNumberOfCentreStage();
    
    /// <summary>
    /// Takes the kVp and mA setpoints as doubles and returns an int result.
    /// </summary>
    [DispId(42)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsXRayOn(double dKVp, double dMa);
    
    /// <summary>
    /// evsFAILURE and evsPASSED return ints of the same type as the int results of the other calls,
    /// so those results can be compared against them.
    /// </summary>
    [DispId(43)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsFAILURE();
    
    [DispId(44)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsPASSED();
    
    [DispId(45)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsCheckSerialPort();
    
    /// <summary>
    /// The four limit getters that start here return doubles of the same type that evsProgramKv,
    /// evsProgramMa and evsXRayGoTo take.
    /// </summary>
    [DispId(46)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsGetMaxKv();
    
    [DispId(47)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsGetMinKv();
    
    [DispId(48)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsGetMaxMa();
    
    [DispId(49)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern double evsGetMinMa();
    
    [DispId(50)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsProgramKv(double kv);
    
    [DispId(51)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsProgramMa(double ma);
    
    /// <summary>
    /// Takes the current kV and mA values as its two doubles.
    /// </summary>
    [DispId(52)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsRampDnWarmUp(
      double currKv, 
      double currMa);
    
    /// <summary>
    /// Takes four doubles: minKv and minUa, then currKv and currUa.
    /// </summary>
    [DispId(53)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsRampUpWarmUp(
      double minKv, 
      double minUa, 
      double currKv, 
      double currUa);
    
    /// <summary>
    /// Has the same parameters and return type as evsXRayOn.
    /// </summary>
    [DispId(54)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int evsXRayGoTo(double dKVp, double dMa);
    
    [DispId(55)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern void evsXRayImmediateOff();
    
    /// <summary>
    /// The four AL_ members take one double position each and return an int result.
    /// </summary>
    [DispId(56)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int AL_HomeAndPositionMagStage(double dObjectPosition);
    
    [DispId(57)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int AL_HomeAndPositionElevationStage(double dElevationPosition);
    
    [DispId(58)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int AL_MoveMagStageToPosition(double dObjectPosition);
    
    [DispId(59)]
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, 
      MethodCodeType=MethodCodeType.Runtime)]
    public virtual extern int AL_MoveElevationToPosition(double dElevationPosition);
  }
}
