using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

[StandardModule]
[DebuggerNonUserCode]
[HideModuleName]
internal sealed class SettingsAccessor
{
    internal static AFormFillerReloader.My.MySettings GetSettings()
    {
        return AFormFillerReloader.My.MySettings.Default;
    }
}
