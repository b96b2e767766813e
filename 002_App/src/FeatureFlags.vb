''' <summary>
''' The program's key-state lookup. auy(virtualKey) is GetKeyState: its low bit is set while a
''' toggle key is on, such as Caps Lock (20) or Num Lock (144).
''' </summary>
Friend Module FeatureFlags

    ' SHORT GetKeyState(int nVirtKey);
    <System.Runtime.InteropServices.DllImportAttribute("user32.dll", EntryPoint:="GetKeyState")> Public Function auy(nVirtKey As Integer) As Short
    End Function

End Module
