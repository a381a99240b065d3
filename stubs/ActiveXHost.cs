// Stand-in for the ActiveX host of Windows Forms, which Mono lacks off Windows: it gives each
// AxHost wrapper of a form the stand-in control whose [Guid] is the wrapper's CLSID, and connects
// the wrapper's event multicaster to it, as a connection point would.
namespace Stubs
{
    using System;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;

    /// <summary>
    /// A stand-in control that raises events: the host hands it the wrapper's multicaster.
    /// </summary>
    internal interface IEventSource
    {
        void Advise(object sink);
    }

    public static class ActiveXHost
    {
        const BindingFlags Private = BindingFlags.Instance | BindingFlags.NonPublic;

        /// <summary>
        /// Called once by a form, right after InitializeComponent, where a Windows host has the
        /// controls running. A wrapper whose control a real host made is left alone.
        /// </summary>
        public static void Attach(Control form)
        {
            foreach (AxHost ax in AxChildren(form).ToList())
            {
                if (ax.GetOcx() != null)
                    continue;
                Guid clsid = new Guid(((AxHost.ClsidAttribute)Attribute.GetCustomAttribute(ax.GetType(), typeof(AxHost.ClsidAttribute))).Value);
                Type type = typeof(ActiveXHost).Assembly.GetTypes().First(t => t.IsDefined(typeof(GuidAttribute), false) && t.GUID == clsid);
                object control = Activator.CreateInstance(type);
                typeof(AxHost).GetField("instance", Private).SetValue(ax, control);
                ax.GetType().GetMethod("AttachInterfaces", Private).Invoke(ax, null);
                FieldInfo multicaster = ax.GetType().GetField("eventMulticaster", Private);
                if (multicaster != null)
                {
                    object sink = Activator.CreateInstance(multicaster.FieldType, ax);
                    multicaster.SetValue(ax, sink);
                    ((IEventSource)control).Advise(sink);
                }
                // These controls show nothing at run time, and Mono cannot make a handle for them.
                ax.Parent.Controls.Remove(ax);
                if (control is IDisposable)
                    form.Disposed += delegate { ((IDisposable)control).Dispose(); };
            }
        }

        static System.Collections.Generic.IEnumerable<AxHost> AxChildren(Control parent)
        {
            foreach (Control child in parent.Controls)
            {
                if (child is AxHost)
                    yield return (AxHost)child;
                foreach (AxHost ax in AxChildren(child))
                    yield return ax;
            }
        }
    }
}
