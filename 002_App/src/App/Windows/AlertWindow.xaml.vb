' Shows the constructor's message in a label and a rich text box once the window loads, with
' buttons to copy the box's text or close.
Imports System.Windows
Imports System.Windows.Input

Namespace App.Windows
Partial Public NotInheritable Class AlertWindow
    Private ReadOnly mMessage As String

    ' Opened with the text that the alert shows.
    Public Sub New(message As String)
        InitializeComponent()
        ' Held until Loaded, when ShowAlert writes it to the controls.
        mMessage = message
    End Sub

    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ShowAlert()
    End Sub

    Private Sub ShowAlert()
        lblAlertTitle.Content = "AFormFiller"
        lblMessage.Content = mMessage
        rtb.AppendText(mMessage)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles btnCopy.Click
        ' The range spans the whole document, not just any selection.
        Clipboard.SetText(New System.Windows.Documents.TextRange(rtb.Document.ContentStart, rtb.Document.ContentEnd).Text)
    End Sub


    Private mAltDown As Boolean = False
    Private Sub Window_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyDown
        ' Recomputed on each key press: true only if Alt was held when that key went down.
        Me.mAltDown = ((Keyboard.Modifiers And ModifierKeys.Alt) = ModifierKeys.Alt)
    End Sub

End Class
End Namespace
