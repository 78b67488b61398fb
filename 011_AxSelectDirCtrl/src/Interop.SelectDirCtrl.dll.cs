/*
 * Hosts an ActiveX control, identified by its class id, inside Windows Forms and forwards two
 * properties to it. AttachInterfaces casts the created object to _SelectDir and stores it in ocx,
 * and every property accessor throws InvalidActiveXStateException while ocx is still null.
 * CreateSink uses ocx to connect an AxSelectDirEventMulticaster to the control's __SelectDir
 * connection point, and DetachSink disconnects it through the stored cookie.
 */
namespace AxSelectDirCtrl {
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System.Windows.Forms.Design;
    using System.Runtime.InteropServices;
    
    
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    [System.Windows.Forms.AxHost.ClsidAttribute("{cb57eb73-89b3-4e38-bdfe-a37e1755e098}")]
    public class AxSelectDir : ActiveX.AxContainer {
        
        /// <summary>
        /// Stays null until AttachInterfaces casts successfully, and each accessor checks it before
        /// forwarding.
        /// </summary>
        private SelectDirCtrl._SelectDir ocx;
        
        private AxSelectDirEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Kept from CreateSink because DetachSink can only disconnect the event sink through it.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Passes the same class id string that the ClsidAttribute declares.
        /// </summary>
        public AxSelectDir() : 
                base("cb57eb73-89b3-4e38-bdfe-a37e1755e098") {
        }
        
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027073)]
        public virtual System.Object Path {
            get {
                // Null means the interface is not available yet, and the exception records the
                // property name and whether a get or a set failed.
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Path", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Path;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Path", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Path = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        public virtual string GetStringPath {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStringPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.GetStringPath;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetStringPath", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.GetStringPath = value;
            }
        }
        
        protected override void CreateSink() {
            // A failure here is swallowed and leaves cookie null, so the Disconnect call in
            // DetachSink then throws inside its own try and is also ignored.
            try {
                this.eventMulticaster = new AxSelectDirEventMulticaster(this);
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(SelectDirCtrl.__SelectDir));
            }
            catch (System.Exception ) {
            }
        }
        
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        protected override void AttachInterfaces() {
            try {
                // A failed cast is swallowed and leaves ocx null, so the error shows up later as
                // InvalidActiveXStateException on property access.
                this.ocx = ((SelectDirCtrl._SelectDir)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }
    }
    
    /// <summary>
    ///Handles events from an ActiveX control.
    ///</summary>
    public class AxSelectDirEventMulticaster : SelectDirCtrl.__SelectDir {
        
        private AxSelectDir parent;
        
        /// <summary>
        /// Sets parent once, here.
        /// </summary>
        public AxSelectDirEventMulticaster(AxSelectDir parent) {
            this.parent = parent;
        }
    }
}
