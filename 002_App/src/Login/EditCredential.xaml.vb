Imports System.Windows
Imports System.Windows.Input

Namespace Login
Public NotInheritable Class EditCredential
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        lblAskNewPassword.Content = MyResources("TR_new_password") & ":"
        lblAskNewPasswordRepeat.Content = MyResources("TR_udpRegisterRepeat") & ":"
        lblVerifyAppMgrDefaultPW.Content = MyResources("TR_verification_required") & ":"
    End Sub

    Private Sub btnOKClick(sender As Object, e As RoutedEventArgs) Handles btnOK.Click
        If (txtNewPassword.Password = txtNewPasswordRepeat.Password) AndAlso
            UserVerify(txtLoginPassword.Password) Then
            Close()
            LicAnalyzer.Reset()
        Else
            WndMsg("newUnmatchedPasswords")
            ReqPwd()
        End If
    End Sub

    Private Sub Window_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        DlgOpening = False
    End Sub

    Private Sub HandleKeyPress(sender As Object, e As KeyEventArgs) Handles Me.KeyUp, txtNewPassword.KeyUp, txtNewPasswordRepeat.KeyUp, txtLoginPassword.KeyUp
        If e.Key = Key.Enter OrElse e.Key = Key.Return OrElse e.Key = Key.Escape Then
            btnOK.Focus()
            btnOKClick(btnOK, Nothing)
        End If
    End Sub

    ' Asks for the passwords again.
    Private Sub ReqPwd()
        txtNewPassword.Clear()
        txtNewPasswordRepeat.Clear()
        txtLoginPassword.Clear()
        txtNewPassword.Focus()
    End Sub

    Private Sub btnEndClick(sender As Object, e As RoutedEventArgs) Handles btnEnd.Click
        Close()
    End Sub
End Class
End Namespace
