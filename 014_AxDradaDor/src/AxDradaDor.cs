/*
 * Wraps a COM X-ray control for use on a Windows Forms form. Each public method checks that the
 * control's interface has been obtained and then forwards the call unchanged. AttachInterfaces
 * stores that interface in ocx. CreateSink pairs a sink object with the control's event interface
 * through a connection-point cookie, which DetachSink later disconnects. Until ocx is set, every
 * forwarding method throws InvalidActiveXStateException instead of returning. No values are
 * checked, converted or cached here, so limits and status readings come straight from the control.
 */
namespace AxDradaDor
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using DradaDor;
    
    
    /// <summary>
    /// The class id here must match the one passed to the base constructor, so that both name the
    /// same COM control.
    /// </summary>
    [System.Windows.Forms.AxHost.ClsidAttribute("{87002846-be29-489a-a6d3-53c835629bc7}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxSRI_Xray_Control : ActiveX.AxContainer
    {
        /// <summary>
        /// Interface of the hosted control; it stays null until AttachInterfaces succeeds, and
        /// every public method tests it first.
        /// </summary>
        private DradaDor._DSRI_Xray_Control ocx;

        /// <summary>
        /// Sink handed to the connection point, kept in a field so it stays referenced while the
        /// connection is live.
        /// </summary>
        private AxSRI_Xray_ControlEventMulticaster eventMulticaster;

        /// <summary>
        /// Cookie created by CreateSink, which DetachSink needs in order to disconnect the sink.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Same class id as the attribute above, written without braces.
        /// </summary>
        public AxSRI_Xray_Control() : 
                base("87002846-be29-489a-a6d3-53c835629bc7")
        {
        }
        
        /// <summary>
        /// Each method below follows one pattern: if the control is not attached, throw
        /// InvalidActiveXStateException naming the method with MethodInvoke; otherwise return the
        /// control's own result.
        /// </summary>
        public virtual float MaxUA()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MaxUA", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.MaxUA();
        }
        
        public virtual float MaxKV()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MaxKV", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.MaxKV();
        }
        
        public virtual float MinUA()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MinUA", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.MinUA();
        }
        
        public virtual float MinKV()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MinKV", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.MinKV();
        }
        
        /// <summary>
        /// The float is passed as is, with no range check against MinUA or MaxUA here, so callers
        /// that need one must read those limits first. The int returned is whatever the control
        /// reports.
        /// </summary>
        public virtual int SetUA(float fUA)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetUA", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetUA(fUA);
        }
        
        /// <summary>
        /// Works like SetUA, with MinKV and MaxKV as the control's reported bounds.
        /// </summary>
        public virtual int SetKV(float fKV)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetKV", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetKV(fKV);
        }
        
        /// <summary>
        /// Returns a float even though it reports a status, matching the control's interface.
        /// </summary>
        public virtual float GetStatusInterLock()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusInterLock", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusInterLock();
        }
        
        public virtual float GetStatusInputLine()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusInputLine", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusInputLine();
        }
        
        public virtual float GetStatusUA()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusUA", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusUA();
        }
        
        public virtual float GetStatusKV()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusKV", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusKV();
        }
        
        /// <summary>
        /// The int status getters return the control's value without interpreting it.
        /// </summary>
        public virtual int GetStatusOverCurrent()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusOverCurrent", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusOverCurrent();
        }
        
        public virtual int GetStatusOverVoltage()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusOverVoltage", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusOverVoltage();
        }
        
        public virtual int GetStatusARC()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusARC", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusARC();
        }
        
        public virtual int GetStatusXRayOn()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusXRayOn", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusXRayOn();
        }
        
        public virtual int GetStatusReady()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStatusReady", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetStatusReady();
        }
        
        /// <summary>
        /// Forwards sError and returns the control's int result.
        /// </summary>
        public virtual int GetError(string sError)
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetError", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetError(sError);
        }
        
        public virtual int CloseComm()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("CloseComm", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.CloseComm();
        }
        
        /// <summary>
        /// Like the others, it requires ocx to be set, so it cannot succeed before AttachInterfaces
        /// has run.
        /// </summary>
        public virtual int Initialize()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Initialize", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Initialize();
        }
        
        public virtual int TurnXRaysOff()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TurnXRaysOff", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.TurnXRaysOff();
        }
        
        /// <summary>
        /// Forwards directly; no interlock or ready check is made here, so any such check is left
        /// to the caller or the control.
        /// </summary>
        public virtual int TurnXRaysOn()
        {
            if ((this.ocx == null))
            {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("TurnXRaysOn", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.TurnXRaysOn();
        }
        
        /// <summary>
        /// Builds the sink and connects it to the control's _DSRI_Xray_ControlEvents connection
        /// point. Any exception is swallowed, which can leave eventMulticaster or cookie unset.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxSRI_Xray_ControlEventMulticaster(this);
                // Uses this.ocx as the event source, so this must run after AttachInterfaces has
                // set it.
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(DradaDor._DSRI_Xray_ControlEvents));
            }
            catch (System.Exception)
            {
            }
        }
        
        /// <summary>
        /// Disconnects the cookie made in CreateSink; any exception, including one from a cookie
        /// that was never created, is caught and ignored.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch (System.Exception)
            {
            }
        }
        
        /// <summary>
        /// Casts the underlying control object to the generated interface.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // If the cast throws, the exception is swallowed and ocx stays null, so later
                // calls raise InvalidActiveXStateException.
                this.ocx = ((DradaDor._DSRI_Xray_Control)(this.GetOcx()));
            }
            catch (System.Exception)
            {
            }
        }
    }
    
    /// <summary>
    /// Object registered as the event sink; it implements the control's event interface and keeps a
    /// reference to the wrapper that created it.
    /// </summary>
    public class AxSRI_Xray_ControlEventMulticaster : DradaDor._DSRI_Xray_ControlEvents
    {
        private AxSRI_Xray_Control parent;

        public AxSRI_Xray_ControlEventMulticaster(AxSRI_Xray_Control parent)
        {
            // Set from CreateSink, where the wrapper passes itself.
            this.parent = parent;
        }
    }
}
