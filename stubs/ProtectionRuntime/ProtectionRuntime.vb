' Stand-in for the protection runtime that the shipped build carries and that is not in this
' source. What that runtime hides stays hidden: nothing here decodes anything. RuntimeLoader runs
' none of the routines that its keys name, and ResourceLocator and SettingKeys give back the id's
' digits as text, so LoginWindow2 and ChangePasswordWindow compile but cannot load their layout.

Friend NotInheritable Class RuntimeLoader
    Private Shared ReadOnly Instance As New RuntimeLoader()

    Public Shared Function afp() As RuntimeLoader
        Return Instance
    End Function

    Public Shared Function afq() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs nothing: the routine that key names is hidden.
    ''' </summary>
    Public Sub yz(context As Object, key As String, args As Object())
    End Sub
End Class

Friend Module ResourceLocator
    Public Function alm(id As Integer) As String
        Return id.ToString()
    End Function
End Module

Friend Module SettingKeys
    Public Function ji(id As Integer) As String
        Return id.ToString()
    End Function
End Module
