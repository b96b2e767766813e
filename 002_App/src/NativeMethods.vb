''' <summary>
''' The program's key-state lookup. GetKeyState(virtualKey): its low bit is set while a toggle key
''' is on, such as Caps Lock (20) or Num Lock (144).
''' </summary>
Friend Module NativeMethods

    ' SHORT GetKeyState(int nVirtKey);
    <System.Runtime.InteropServices.DllImportAttribute("user32.dll")> Public Function GetKeyState(nVirtKey As Integer) As Short
    End Function

End Module
