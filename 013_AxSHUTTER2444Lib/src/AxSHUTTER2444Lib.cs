/*
 * Wraps a COM shutter control for Windows Forms: AxShutter2444 holds the control's interface in
 * ocx and forwards each property read and method call to it, throwing InvalidActiveXStateException
 * while ocx is null. Events travel the other way: the control calls ReadyStateChange on
 * AxShutter2444EventMulticaster through the connection recorded in cookie, and the multicaster
 * calls back into its parent, which invokes the handlers subscribed to ReadyStateChange.
 * CreateSink reads ocx, so AttachInterfaces must have set it before the sink is created for events
 * to be delivered.
 */
namespace AxSHUTTER2444Lib
{
	[System.ComponentModel.DesignTimeVisibleAttribute(true)]
	[System.Windows.Forms.AxHost.ClsidAttribute("{caaf4afd-feea-11d4-9741-000629431038}")]
	public class AxShutter2444 : ActiveX.AxContainer
	{
		/// <summary>
		/// Stays null until AttachInterfaces succeeds; every member below checks it before
		/// delegating, so calls made before then, or after a failed cast, throw instead of reaching
		/// the control.
		/// </summary>
		private SHUTTER2444Lib._DShutter2444 ocx = null;
		private AxShutter2444EventMulticaster eventMulticaster;
		/// <summary>
		/// Token for the event connection made in CreateSink; DetachSink disconnects through it,
		/// and it stays null if CreateSink failed.
		/// </summary>
		private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
		
		/// <summary>
		/// Backing delegate for ReadyStateChange, changed by the accessors and invoked by
		/// RaiseOnReadyStateChange; null means no subscribers.
		/// </summary>
		private System.EventHandler ReadyStateChangeEvent;
		
		/// <summary>
		/// Passes the same class id as the Clsid attribute, without braces, to the base container.
		/// </summary>
		public AxShutter2444() : base("caaf4afd-feea-11d4-9741-000629431038")
		{
		}
		
		/// <summary>
		/// Hidden keeps the designer from serializing this read-only value into generated code.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.Runtime.InteropServices.DispId(- 525)]
		public virtual int ReadyState
		{
			get
			{
				if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("ReadyState", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
				return ocx.ReadyState;
			}
		}
		
		public event System.EventHandler ReadyStateChange
		{
			// Synchronized locks on this instance, so concurrent add and remove calls cannot lose
			// a subscription while delegates are combined or removed.
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			add {
				ReadyStateChangeEvent = (System.EventHandler) System.Delegate.Combine(ReadyStateChangeEvent, value);
			}
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			remove {
				ReadyStateChangeEvent = (System.EventHandler) System.Delegate.Remove(ReadyStateChangeEvent, value);
			}
		}
		
		/// <summary>
		/// Each wrapper method below passes its arguments straight through and returns the
		/// control's integer result unchanged; the string given to the exception names the member
		/// that was called.
		/// </summary>
		public virtual int checkSerialPort()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("checkSerialPort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.checkSerialPort();
		}
		
		public virtual int IsTheExposureTimeValid(int cameraType, int binMode, int exposureTime)
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsTheExposureTimeValid", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.IsTheExposureTimeValid(cameraType, binMode, exposureTime);
		}
		
		public virtual int evsFAILURE()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsFAILURE", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsFAILURE();
		}
		
		public virtual int evsSUCCESS()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsSUCCESS", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsSUCCESS();
		}
		
		public virtual int evsBIN8x8()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsBIN8x8", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsBIN8x8();
		}
		
		public virtual int evsBIN4x4()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsBIN4x4", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsBIN4x4();
		}
		
		public virtual int evsBIN2x2()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsBIN2x2", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsBIN2x2();
		}
		
		public virtual int evsBIN1x1()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsBIN1x1", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsBIN1x1();
		}
		
		public virtual int evsTHOM8M()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsTHOM8M", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsTHOM8M();
		}
		
		public virtual int evsTHOM4M()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("evsTHOM4M", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.evsTHOM4M();
		}
		
		public virtual int finishShutter()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("finishShutter", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.finishShutter();
		}
		
		public virtual int stopShutter()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("stopShutter", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.stopShutter();
		}
		
		public virtual int startShutter(int lCameraType, int lBinMode, int lExposureTime)
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("startShutter", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.startShutter(lCameraType, lBinMode, lExposureTime);
		}
		
		public virtual int InitializeShutter()
		{
			if (ocx == null) throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("InitializeShutter", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
			return ocx.InitializeShutter();
		}
		
		/// <summary>
		/// If ocx is null or the connection cannot be made, the exception is caught and cookie
		/// stays unset, so no ReadyStateChange events arrive.
		/// </summary>
		protected override void CreateSink()
		{
			// Create an instance of the EventMulticaster class to hold any event subscriptions
			// to this connectable control.
			try
			{
				eventMulticaster = new AxShutter2444EventMulticaster(this);
				
				// Create a connection point between our IConnectionPointContainer and the control's
				// IConnectionPointContainer.  This will cause the control's IConnectionPointContainer
				// to callback on our Event interface as appropriate.
                cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(SHUTTER2444Lib._DShutter2444Events));
			}
			catch (System.Exception)
			{
			}
		}
		
		
		protected override void DetachSink()
		{
			try
			{
				// If CreateSink never set cookie, this call throws and the catch swallows it, so
				// detaching without a connection has no further effect.
				cookie.Disconnect();
			}
			catch (System.Exception)
			{
			}
		}


        protected override void AttachInterfaces()
		{
			try
			{
				// A failed lookup or cast is caught and leaves ocx null, which makes later member
				// calls throw InvalidActiveXStateException.
				ocx = (SHUTTER2444Lib._DShutter2444) GetOcx();
			}
			catch (System.Exception)
			{
			}
		}


        /// <summary>
        /// Called by the multicaster for each ReadyStateChange callback; does nothing when there
        /// are no subscribers.
        /// </summary>
        internal void RaiseOnReadyStateChange(object sender, System.EventArgs e)
		{
			if (ReadyStateChangeEvent != null) ReadyStateChangeEvent(sender, e);
		}

		
	}

	
	/// <summary>
	/// Implements the control's event interface and forwards each callback to the owning wrapper.
	/// </summary>
	public class AxShutter2444EventMulticaster : SHUTTER2444Lib._DShutter2444Events
	{
		
		private AxShutter2444 parent;
		
		public AxShutter2444EventMulticaster(AxShutter2444 parent)
		{
			this.parent = parent;
		}


        public virtual void ReadyStateChange()
		{
			// Passes parent as the sender, so handlers see the wrapper control instead of this
			// sink, along with fresh empty EventArgs.
			parent.RaiseOnReadyStateChange(parent, new System.EventArgs());
        }



    }
}
