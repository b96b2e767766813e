using System;
using System.CodeDom.Compiler;
using System.Collections;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.ApplicationServices;
using Microsoft.VisualBasic.CompilerServices;

[GeneratedCode("MyTemplate", "11.0.0.0")]
[EditorBrowsable(EditorBrowsableState.Never)]
internal sealed class MyComputer : Microsoft.VisualBasic.Devices.Computer
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    [DebuggerHidden]
    public MyComputer()
    {
    }
}

[StandardModule]
[HideModuleName]
[GeneratedCode("MyTemplate", "11.0.0.0")]
internal sealed partial class MyModuleHolders
{
    private static readonly ThreadStaticHolder<MyComputer> computerHolder = new ThreadStaticHolder<MyComputer>();
    private static readonly ThreadStaticHolder<MyApplication> applicationHolder = new ThreadStaticHolder<MyApplication>();
    private static readonly ThreadStaticHolder<User> userHolder = new ThreadStaticHolder<User>();
    private static ThreadStaticHolder<MyFormsGroup> formsHolder = new ThreadStaticHolder<MyFormsGroup>();
    private static readonly ThreadStaticHolder<MyWebServicesGroup> webServicesHolder = new ThreadStaticHolder<MyWebServicesGroup>();

    [DebuggerHidden]
    internal static MyComputer GetComputer()
    {
        return computerHolder.GetInstance();
    }

    [DebuggerHidden]
    internal static MyApplication GetApplication()
    {
        return applicationHolder.GetInstance();
    }

    [DebuggerHidden]
    internal static User GetUser()
    {
        return userHolder.GetInstance();
    }

    [DebuggerHidden]
    internal static MyFormsGroup GetForms()
    {
        return formsHolder.GetInstance();
    }

    [DebuggerHidden]
    internal static MyWebServicesGroup GetWebServices()
    {
        return webServicesHolder.GetInstance();
    }

    [EditorBrowsable(EditorBrowsableState.Never)]
    [MyGroupCollection("System.Windows.Forms.Form", "Create__Instance__", "Dispose__Instance__", "My.MyProject.Forms")]
    internal sealed partial class MyFormsGroup
    {
        [ThreadStatic]
        private static Hashtable formBeingCreated;

        [EditorBrowsable(EditorBrowsableState.Never)]
        public ReloaderForm FormInstance;

        [EditorBrowsable(EditorBrowsableState.Never)]
        [DebuggerHidden]
        public MyFormsGroup()
        {
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public override bool Equals(object o)
        {
            return base.Equals(o);
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        public override string ToString()
        {
            return base.ToString();
        }
    }

    [MyGroupCollection("System.Web.Services.Protocols.SoapHttpClientProtocol", "Create__Instance__", "Dispose__Instance__", "")]
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal sealed class MyWebServicesGroup
    {
        [DebuggerHidden]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public MyWebServicesGroup()
        {
        }

        [DebuggerHidden]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public override bool Equals(object o)
        {
            return base.Equals(o);
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        [DebuggerHidden]
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        [EditorBrowsable(EditorBrowsableState.Never)]
        [DebuggerHidden]
        public override string ToString()
        {
            return base.ToString();
        }
    }

    [EditorBrowsable(EditorBrowsableState.Never)]
    [ComVisible(false)]
    internal sealed class ThreadStaticHolder<T> where T : new()
    {
        [ThreadStatic]
        private static T instance;

        [EditorBrowsable(EditorBrowsableState.Never)]
        [DebuggerHidden]
        public ThreadStaticHolder()
        {
        }

        [DebuggerHidden]
        internal T GetInstance()
        {
            if (instance == null)
            {
                instance = Activator.CreateInstance<T>();
            }
            return instance;
        }
    }
}
