/*
 * Wraps a COM ActiveX control so Windows Forms code can call it like an ordinary control; the
 * class id on the attribute and in the constructor identifies which control. AttachInterfaces
 * stores the control's typed interface in ocx. Every public method checks ocx and throws
 * InvalidActiveXStateException while it is null; otherwise it forwards its argument unchanged and
 * returns the control's result. CreateSink connects an AxServoRotationRS9EventMulticaster to the
 * control's event interface and keeps the connection cookie, which DetachSink later uses to
 * disconnect. All three hooks catch and drop their exceptions, so a failed attach shows up only
 * later, as the state exception from a method call.
 */
namespace AxSERVOROTATIONRS9Lib {
    using System;
    using System.ComponentModel;
    using System.Drawing.Design;
    using System.Windows.Forms;
    using Microsoft.Win32;
    
    
    /// <summary>
    /// The class id here is the same string the constructor passes to the base class, so both name
    /// the same COM control.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{cbf2eaef-0d0e-11d6-8e8c-00b0d0abb031}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxServoRotationRS9 : ActiveX.AxContainer {
        /// <summary>
        /// Typed interface of the hosted control. It is null until AttachInterfaces succeeds, and
        /// every wrapper method tests it before forwarding.
        /// </summary>
        private SERVOROTATIONRS9Lib._DServoRotationRS9 ocx;
        
        /// <summary>
        /// Sink object given to the connection point. Holding it in a field keeps it referenced
        /// while the connection exists.
        /// </summary>
        private AxServoRotationRS9EventMulticaster eventMulticaster;
        
        /// <summary>
        /// Connection created by CreateSink and closed by DetachSink. It stays null if CreateSink
        /// threw before the assignment.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        public AxServoRotationRS9() : 
                base("cbf2eaef-0d0e-11d6-8e8c-00b0d0abb031") {
        }
        
        /// <summary>
        /// Every wrapper below follows this pattern. The exception names the method and
        /// MethodInvoke, so the caller can see which call reached an unattached control. Otherwise
        /// the distance goes through unchanged and the control's int result comes back as is,
        /// without being checked here.
        /// </summary>
        public virtual int StageMotionInDegNoWaiting(float fDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StageMotionInDegNoWaiting", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StageMotionInDegNoWaiting(fDistance);
        }
        
        public virtual int StageMotionInDegIncrNoWaiting(float fDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StageMotionInDegIncrNoWaiting", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StageMotionInDegIncrNoWaiting(fDistance);
        }
        
        /// <summary>
        /// Step-based calls take an int distance, while degree-based calls such as the one above
        /// take a float; no conversion between the two units happens in this class.
        /// </summary>
        public virtual int StageMotionInStepsNoWaiting(int lDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StageMotionInStepsNoWaiting", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StageMotionInStepsNoWaiting(lDistance);
        }
        
        public virtual int StageMotionInStepsIncrNoWaiting(int lDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StageMotionInStepsIncrNoWaiting", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StageMotionInStepsIncrNoWaiting(lDistance);
        }
        
        public virtual int StageMotionInStepsIncremental(int lDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StageMotionInStepsIncremental", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StageMotionInStepsIncremental(lDistance);
        }
        
        public virtual int StageMotionInDegreesIncremental(float fDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("StageMotionInDegreesIncremental", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.StageMotionInDegreesIncremental(fDistance);
        }
        
        /// <summary>
        /// The calls from here on take no arguments. Each returns the control's int result
        /// directly, so callers must read it for status.
        /// </summary>
        public virtual int ServoRotationCWLimitSwitch() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationCWLimitSwitch", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationCWLimitSwitch();
        }
        
        public virtual int ServoRotationCCWLimitSwitch() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationCCWLimitSwitch", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationCCWLimitSwitch();
        }
        
        public virtual int ServoRotationHasMotorBeenHomed() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationHasMotorBeenHomed", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationHasMotorBeenHomed();
        }
        
        public virtual int servoRotationGetAbsPosInSteps() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("servoRotationGetAbsPosInSteps", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.servoRotationGetAbsPosInSteps();
        }
        
        /// <summary>
        /// This is the one wrapper that returns a float, the control's position in degrees, rather
        /// than an int.
        /// </summary>
        public virtual float ServoRotationGetAbsPosInDegrees() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationGetAbsPosInDegrees", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationGetAbsPosInDegrees();
        }
        
        public virtual int ServoRotationContinue() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationContinue", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationContinue();
        }
        
        public virtual int servoRotationStop() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("servoRotationStop", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.servoRotationStop();
        }
        
        public virtual int servoRotationEnable() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("servoRotationEnable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.servoRotationEnable();
        }
        
        public virtual int ServoRotationDisable() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationDisable", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationDisable();
        }
        
        public virtual int servoRotationStageMotionInSteps(int lDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("servoRotationStageMotionInSteps", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.servoRotationStageMotionInSteps(lDistance);
        }
        
        public virtual int ServoRotationStageMotionInDeg(float fDistance) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationStageMotionInDeg", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationStageMotionInDeg(fDistance);
        }
        
        public virtual int ServoRotationHomeCW() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationHomeCW", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationHomeCW();
        }
        
        public virtual int ServoRotationHomeCCW() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationHomeCCW", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationHomeCCW();
        }
        
        public virtual int ServoRotationHomeTrue() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationHomeTrue", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationHomeTrue();
        }
        
        public virtual int ServoRotationCloseComm() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationCloseComm", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationCloseComm();
        }
        
        /// <summary>
        /// Like every other wrapper, this call needs ocx to be attached first, so it throws rather
        /// than initializing anything if AttachInterfaces failed.
        /// </summary>
        public virtual int ServoRotationInitialize() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ServoRotationInitialize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ServoRotationInitialize();
        }
        
        /// <summary>
        /// Builds the event sink and subscribes it to the control. This relies on ocx already being
        /// set; with a null ocx the cookie constructor fails, the catch drops the error and cookie
        /// stays null.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxServoRotationRS9EventMulticaster(this);
                // The interface type chooses which connection point on the control the multicaster
                // is attached to.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(SERVOROTATIONRS9Lib._DServoRotationRS9Events));
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Ends the event subscription made in CreateSink.
        /// </summary>
        protected override void DetachSink() {
            try {
                // If CreateSink failed, cookie is null here. The resulting exception is caught
                // below, so detaching never throws to the caller.
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// Fills ocx from the base class's control object. After this succeeds, the wrapper methods
        /// stop throwing the state exception.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                // If the object does not support this interface, the cast throws, the catch drops
                // it and ocx keeps its previous value.
                this.ocx = ((SERVOROTATIONRS9Lib._DServoRotationRS9)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }
    }
    
    /// <summary>
    /// Implements the control's event interface so an instance can be passed to the connection
    /// point as the sink. It holds only a reference back to the wrapper that created it.
    /// </summary>
    public class AxServoRotationRS9EventMulticaster : SERVOROTATIONRS9Lib._DServoRotationRS9Events {
        private AxServoRotationRS9 parent;
        
        /// <summary>
        /// CreateSink passes in the owning wrapper; the reference is kept for the lifetime of the
        /// sink.
        /// </summary>
        public AxServoRotationRS9EventMulticaster(AxServoRotationRS9 parent) {
            this.parent = parent;
        }
    }
}
