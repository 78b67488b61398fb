// Stands in for the ActiveX hosting of System.Windows.Forms.AxHost, which Mono lacks (no COM here): the COM-free
// base of the Ax* wrappers (009-015), and the base of the device stand-ins (stubs/devices) that they host.
//
// API:
//   AxContainer(string clsid)   the wrapper's base; creates the device stand-in registered for the clsid, calls the
//                               wrapper's AttachInterfaces() and connects its event multicaster to the device.
//   GetOcx(), OcxState, BeginInit()/EndInit(), AttachInterfaces()/CreateSink()/DetachSink()   as on AxHost.
//   [assembly: AxDevice(typeof(T))]   in a wrapper's assembly registers device class T, which carries [Guid(clsid)].
//   AxDevice<TEvents>           base of a device: Events is the wrapper's multicaster (null until connected),
//                               Raise(e => e.Event(...)) calls it on the UI thread.
//
// The multicaster: on Windows the wrapper's CreateSink() creates it and hands it to the control through an
// AxHost.ConnectionPointCookie. Mono's ConnectionPointCookie throws in its constructor and again in its finalizer,
// which ends the process at the next collection, so CreateSink() is not called here: the container creates the
// multicaster itself (the wrapper field whose type implements the device's event interface, constructed with the
// wrapper, as CreateSink does) and connects it to the device. The device is created in the constructor, so the
// wrapper's calls work whether or not the form has a window handle yet.
using System;
using System.ComponentModel;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace ActiveX
{
    /// <summary>Registers a device stand-in class for the Ax* wrappers of the assembly that carries it.</summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = true)]
    public sealed class AxDeviceAttribute : Attribute
    {
        public AxDeviceAttribute(Type deviceType)
        {
            DeviceType = deviceType;
        }

        public Type DeviceType { get; private set; }
    }

    public class AxContainer : Control, ISupportInitialize
    {
        private readonly object ocx;
        private AxHost.State ocxState;

        protected AxContainer(string clsid)
        {
            Guid id = new Guid(clsid);
            foreach (AxDeviceAttribute device in GetType().Assembly.GetCustomAttributes(typeof(AxDeviceAttribute), false))
            {
                if (device.DeviceType.GUID == id)
                    ocx = Activator.CreateInstance(device.DeviceType);
            }
            AttachInterfaces();
            AxDevice connectable = ocx as AxDevice;
            if (connectable != null)
                connectable.Connect(this, CreateMulticaster(connectable.EventsType));
        }

        /// <summary>The device stand-in, or null where none is registered for the clsid.</summary>
        public object GetOcx()
        {
            return ocx;
        }

        [Browsable(false)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState
        {
            get { return ocxState; }
            set { ocxState = value; }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        protected virtual void AttachInterfaces()
        {
        }

        protected virtual void CreateSink()
        {
        }

        protected virtual void DetachSink()
        {
        }

        private object CreateMulticaster(Type eventsType)
        {
            for (Type type = GetType(); type != typeof(AxContainer); type = type.BaseType)
            {
                foreach (FieldInfo field in type.GetFields(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public | BindingFlags.DeclaredOnly))
                {
                    if (!eventsType.IsAssignableFrom(field.FieldType))
                        continue;
                    ConstructorInfo constructor = field.FieldType.GetConstructor(new Type[] { GetType() });
                    if (constructor == null)
                        continue;
                    object multicaster = constructor.Invoke(new object[] { this });
                    field.SetValue(this, multicaster);
                    return multicaster;
                }
            }
            return null;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                DetachSink();
                AxDevice device = ocx as AxDevice;
                if (device != null)
                    device.Disconnect();
            }
            base.Dispose(disposing);
        }
    }

    /// <summary>Base of the device stand-ins, as the container sees them.</summary>
    public abstract class AxDevice
    {
        internal abstract Type EventsType { get; }

        internal abstract void Connect(Control host, object multicaster);

        /// <summary>Stops what the device is doing when its host goes away.</summary>
        protected internal virtual void Disconnect()
        {
        }
    }

    /// <summary>Base of a device stand-in that raises the events of TEvents.</summary>
    public abstract class AxDevice<TEvents> : AxDevice where TEvents : class
    {
        private Control host;

        /// <summary>The wrapper's event multicaster; null until the container connects it.</summary>
        protected TEvents Events { get; private set; }

        internal override Type EventsType
        {
            get { return typeof(TEvents); }
        }

        internal override void Connect(Control host, object multicaster)
        {
            this.host = host;
            Events = multicaster as TEvents;
        }

        /// <summary>Calls an event of the multicaster, on the UI thread of the host.</summary>
        protected void Raise(Action<TEvents> raise)
        {
            TEvents events = Events;
            if (events == null)
                return;
            if (host != null && host.IsHandleCreated && host.InvokeRequired)
                host.BeginInvoke(raise, events);
            else
                raise(events);
        }
    }
}
