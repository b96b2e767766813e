using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

[StandardModule]
[DebuggerNonUserCode]
[HideModuleName]
internal sealed class SettingsAccessor
{
    internal static My.MySettings GetSettings()
    {
        return My.MySettings.Default;
    }
}
