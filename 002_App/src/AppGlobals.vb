''' <summary>
''' Program-wide state and helpers that the dialogs call.
''' </summary>
Friend Module AppGlobals

    ''' <summary>
    ''' True while a dialog is open: whoever opens one sets it, the dialog's Closing clears it.
    ''' </summary>
    Public DlgOpening As Boolean

    Private ReadOnly Strings As New System.Resources.ResourceManager("AppStrings", GetType(AppGlobals).Assembly)

    ''' <summary>
    ''' The text for key from AppStrings.resx.
    ''' </summary>
    Public Function MyResources(key As String) As String
        Return Strings.GetString(key)
    End Function

    ''' <summary>
    ''' True when password is the AppMgr default password, the appSettings entry AppMgrDefaultPW of
    ''' the program's config. Without that entry no password verifies.
    ''' </summary>
    Public Function UserVerify(password As String) As Boolean
        Dim defaultPassword As String = System.Configuration.ConfigurationManager.AppSettings("AppMgrDefaultPW")
        Return defaultPassword IsNot Nothing AndAlso password = defaultPassword
    End Function

    ''' <summary>
    ''' Shows the text for key in the alert window, as a modal dialog.
    ''' </summary>
    Public Sub WndMsg(key As String)
        Dim alert As New App.Windows.AlertWindow(MyResources(key))
        alert.ShowDialog()
    End Sub

End Module
