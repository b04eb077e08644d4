// Stand-in for System.Windows.Forms.AxHost, the Windows Forms host of ActiveX controls. Mono's
// AxHost throws and creates nothing, so the wrappers AxGoldMineDDE, AxSCall and AxSCP_WBD (001-003)
// are built against this class instead where the OS is not Windows. It stands in the global
// namespace, so a wrapper's "AxHost" finds it before System.Windows.Forms.AxHost.
//
// The control is the class whose [Guid] is the CLSID given to the constructor (the stand-ins of
// stubs/controls), looked up in the loaded assemblies and then in those beside this one. It is
// created at EndInit, as the form designer's code ends its setup, or when the handle is created;
// then the wrapper attaches its interface (AttachInterfaces) and connects its event sink
// (CreateSink), which the control reaches through its IConnectionPointContainer. The host itself
// is never shown.
using System;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Windows.Forms;

public abstract class AxHost : Control, ISupportInitialize
{
    private readonly Guid clsid;
    private object instance;
    private AboutBoxDelegate aboutBoxDelegate;
    private bool inInit;

    protected AxHost(string clsid)
    {
        this.clsid = new Guid(clsid);
        SetVisibleCore(false);
    }

    protected delegate void AboutBoxDelegate();

    /// <summary>The persisted state the designer hands over; the stand-in controls keep none.</summary>
    [Browsable(false)]
    [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
    public System.Windows.Forms.AxHost.State OcxState { get; set; }

    public object GetOcx()
    {
        return instance;
    }

    protected void SetAboutBoxDelegate(AboutBoxDelegate d)
    {
        aboutBoxDelegate = d;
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

    public void BeginInit()
    {
        inInit = true;
    }

    public void EndInit()
    {
        inInit = false;
        CreateInstance();
    }

    protected override void OnHandleCreated(EventArgs e)
    {
        base.OnHandleCreated(e);
        if (!inInit)
        {
            CreateInstance();
        }
    }

    protected override void SetVisibleCore(bool value)
    {
        // The control has no window of its own to show.
        base.SetVisibleCore(false);
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing && instance != null)
        {
            DetachSink();
            instance = null;
        }
        base.Dispose(disposing);
    }

    private void CreateInstance()
    {
        if (instance != null)
        {
            return;
        }
        Type type = FindControl(clsid);
        if (type == null)
        {
            // What COM answers for a CLSID that no class stands for.
            throw new COMException("Class not registered: {" + clsid + "}", unchecked((int)0x80040154));
        }
        instance = Activator.CreateInstance(type);
        AttachInterfaces();
        CreateSink();
    }

    private static Type FindControl(Guid clsid)
    {
        foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
        {
            Type type = FindControl(assembly, clsid);
            if (type != null)
            {
                return type;
            }
        }
        string dir = Path.GetDirectoryName(typeof(AxHost).Assembly.Location);
        foreach (string file in Directory.GetFiles(dir, "*.dll"))
        {
            Assembly assembly;
            try
            {
                assembly = Assembly.LoadFrom(file);
            }
            catch (BadImageFormatException)
            {
                continue;
            }
            Type type = FindControl(assembly, clsid);
            if (type != null)
            {
                return type;
            }
        }
        return null;
    }

    private static Type FindControl(Assembly assembly, Guid clsid)
    {
        if (assembly.GlobalAssemblyCache || assembly.IsDynamic)
        {
            return null;
        }
        Type[] types;
        try
        {
            types = assembly.GetTypes();
        }
        catch (ReflectionTypeLoadException ex)
        {
            types = ex.Types;
        }
        foreach (Type type in types)
        {
            // The interop's own coclass (ComImport) carries the same Guid but can only be made by COM.
            if (type != null && type.IsClass && !type.IsAbstract && !type.IsImport
                && Attribute.IsDefined(type, typeof(GuidAttribute)) && type.GUID == clsid)
            {
                return type;
            }
        }
        return null;
    }

    [AttributeUsage(AttributeTargets.Class, Inherited = false)]
    public sealed class ClsidAttribute : Attribute
    {
        private readonly string val;

        public ClsidAttribute(string clsid)
        {
            val = clsid;
        }

        public string Value
        {
            get { return val; }
        }
    }

    public enum ActiveXInvokeKind
    {
        MethodInvoke,
        PropertyGet,
        PropertySet
    }

    public class InvalidActiveXStateException : Exception
    {
        public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
            : base((kind == ActiveXInvokeKind.MethodInvoke ? "Method " : "Property ") + name
                   + " was used before the ActiveX control was created.")
        {
        }
    }

    /// <summary>
    /// Connects a sink to the source's connection point for the event interface, as COM's
    /// IConnectionPoint.Advise does; Disconnect takes it off again.
    /// </summary>
    public class ConnectionPointCookie
    {
        private IConnectionPoint connectionPoint;
        private int cookie;

        public ConnectionPointCookie(object source, object sink, Type eventInterface)
        {
            IConnectionPointContainer container = source as IConnectionPointContainer;
            if (container == null)
            {
                throw new InvalidCastException("The source has no connection points.");
            }
            Guid iid = eventInterface.GUID;
            container.FindConnectionPoint(ref iid, out connectionPoint);
            if (connectionPoint == null)
            {
                throw new ArgumentException("The source does not raise " + eventInterface.Name + ".");
            }
            connectionPoint.Advise(sink, out cookie);
        }

        public void Disconnect()
        {
            if (connectionPoint != null)
            {
                connectionPoint.Unadvise(cookie);
                connectionPoint = null;
            }
        }
    }
}
