using System;
using System.CodeDom.Compiler;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic.ApplicationServices;

[EditorBrowsable(EditorBrowsableState.Never)]
[GeneratedCode("MyTemplate", "11.0.0.0")]
internal sealed class MyApplication : WindowsFormsApplicationBase
{
    [DebuggerStepThrough]
    public MyApplication() : base(AuthenticationMode.Windows)
    {
        base.IsSingleInstance = true;
        base.EnableVisualStyles = false;
        base.SaveMySettingsOnExit = false;
        base.ShutdownStyle = ShutdownMode.AfterMainFormCloses;
    }

    [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization), STAThread, EditorBrowsable(EditorBrowsableState.Advanced), DebuggerHidden]
    internal static void Main(string[] Args)
    {
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(UseCompatibleTextRendering);
        MyModuleHolders.GetApplication().Run(Args);
    }

    [DebuggerStepThrough]
    protected override void OnCreateMainForm()
    {
        MainForm = MyModuleHolders.GetForms().GetReloaderForm();
    }
}
