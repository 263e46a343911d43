// Stand-in for System.Windows.Forms.AxHost, the ActiveX host, which throws off Windows under Mono.
// Declared in the wrapper's own namespace, so AxHTMLed : AxHost binds to it. It creates the
// control whose type carries the class id as its Guid, hosts it, and connects its events.
using System;
using System.ComponentModel;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace AxlorbeVia
{
    public abstract class AxHost : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object ocx;

        protected AxHost(string clsid)
        {
            this.clsid = new Guid(clsid);
        }

        /// <summary>
        /// This stub only keeps whatever value it is given. The real AxHost's OcxState reads the
        /// control's persisted state and applies a state that is set to the control.
        /// </summary>
        public System.Windows.Forms.AxHost.State OcxState { get; set; }

        public void BeginInit() { }

        public void EndInit() { }

        public object GetOcx()
        {
            return ocx;
        }

        protected virtual void AttachInterfaces() { }

        protected virtual void CreateSink() { }

        protected virtual void DetachSink() { }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            if (ocx != null) return;
            Type type = AppDomain.CurrentDomain.GetAssemblies()
                .SelectMany(a => { try { return a.GetTypes(); } catch (Exception) { return new Type[0]; } })
                .FirstOrDefault(t => t.IsClass && !t.IsAbstract && t.GUID == clsid);
            // When no loaded class carries the class id, this stub leaves the host empty without
            // error and GetOcx keeps returning null. The real AxHost throws when it cannot create
            // the control.
            if (type == null) return;
            ocx = Activator.CreateInstance(type);
            Control control = ocx as Control;
            if (control != null)
            {
                control.Dock = DockStyle.Fill;
                Controls.Add(control);
            }
            AttachInterfaces();
            CreateSink();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && ocx != null) DetachSink();
            base.Dispose(disposing);
        }

        [AttributeUsage(AttributeTargets.Class)]
        public sealed class ClsidAttribute : Attribute
        {
            public ClsidAttribute(string clsid) { Value = clsid; }
            public string Value { get; }
        }

        public enum ActiveXInvokeKind { MethodInvoke, PropertyGet, PropertySet }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base("The ActiveX control is not attached: " + kind + " of " + name + " is not possible.") { }
        }

        /// <summary>
        /// Advises the sink on the source's connection point for the event interface.
        /// </summary>
        public class ConnectionPointCookie
        {
            private UCOMIConnectionPoint connectionPoint;
            private int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                Guid iid = eventInterface.GUID;
                ((UCOMIConnectionPointContainer)source).FindConnectionPoint(ref iid, out connectionPoint);
                connectionPoint.Advise(sink, out cookie);
            }

            public void Disconnect()
            {
                if (connectionPoint == null) return;
                connectionPoint.Unadvise(cookie);
                connectionPoint = null;
            }
        }
    }
}
