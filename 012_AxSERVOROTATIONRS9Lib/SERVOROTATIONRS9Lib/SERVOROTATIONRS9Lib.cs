namespace SERVOROTATIONRS9Lib {
    
    
    /// <summary>
    /// Dispatch interface of the servo rotation stage control, as AxServoRotationRS9 calls it. The
    /// control's type library is not in the project, so the interface GUID and DispIds are unknown
    /// and not declared; the int results are the control's status codes.
    /// </summary>
    public interface _DServoRotationRS9 {
        
        int ServoRotationInitialize();
        
        int ServoRotationCloseComm();
        
        int ServoRotationHomeTrue();
        
        int ServoRotationHomeCCW();
        
        int ServoRotationHomeCW();
        
        int ServoRotationStageMotionInDeg(float fDistance);
        
        int servoRotationStageMotionInSteps(int lDistance);
        
        int ServoRotationDisable();
        
        int servoRotationEnable();
        
        int servoRotationStop();
        
        int ServoRotationContinue();
        
        float ServoRotationGetAbsPosInDegrees();
        
        int servoRotationGetAbsPosInSteps();
        
        int ServoRotationHasMotorBeenHomed();
        
        int ServoRotationCCWLimitSwitch();
        
        int ServoRotationCWLimitSwitch();
        
        int StageMotionInDegreesIncremental(float fDistance);
        
        int StageMotionInStepsIncremental(int lDistance);
        
        int StageMotionInStepsIncrNoWaiting(int lDistance);
        
        int StageMotionInStepsNoWaiting(int lDistance);
        
        int StageMotionInDegIncrNoWaiting(float fDistance);
        
        int StageMotionInDegNoWaiting(float fDistance);
    }
    
    /// <summary>
    /// Event interface of the control; AxServoRotationRS9 relays no events from it.
    /// </summary>
    public interface _DServoRotationRS9Events {
    }
}
