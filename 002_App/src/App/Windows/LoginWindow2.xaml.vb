' Code-behind for a login dialog with one password box, Submit and Cancel buttons, and title,
' warning and hint labels. SourceInitialized, Loaded, Closed and Submit are each handed to a keyed
' RuntimeLoader call that receives the window, sender and arguments, while Cancel and key handling
' run here. After a key release, UpdateLabels sets the warning and hint labels from the keyboard
' lock states. InitializeComponent loads the markup once, and Connect fills the six fields by id.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup

Namespace App.Windows
    <Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Public NotInheritable Class LoginWindow2
        Inherits Window
        Implements IComponentConnector

        Friend WithEvents CancelButton As Button

        Friend WithEvents SubmitButton As Button

        Friend WithEvents TitleLabel As Label

        Friend WithEvents WarningLabel As Label

        Friend WithEvents HintLabel As Label

        Friend WithEvents PasswordInput As PasswordBox

        Private _contentLoaded As Boolean

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Raised once the window's native handle exists, which is before Loaded, so the call keyed
        ''' here runs ahead of the one in Window_Loaded.
        ''' </summary>
        Private Sub Window_SourceInitialized(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SourceInitialized
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "M8U_g-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "V^`u?-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub Window_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed
            ' Runs after the window has closed, including when CancelButton_Click closes it.
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "@aueQ-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub SubmitButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles SubmitButton.Click
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), ";[=Zs-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
            ' Close raises Closing and then Closed, so Window_Closed still runs when the user
            ' cancels.
            Me.Close()
        End Sub

        ''' <summary>
        ''' KeyUp bubbles, so a key released inside PasswordInput runs this twice: once for the box
        ''' and once for the window. That is harmless because UpdateLabels only reads key states.
        ''' </summary>
        Private Sub Window_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyUp, PasswordInput.KeyUp
            Me.UpdateLabels()
        End Sub

        ''' <summary>
        ''' For example, if Caps Lock reports 1 and Num Lock reports 0, both labels show; if both
        ''' report nonzero values, the warning shows and the hint is hidden.
        ''' </summary>
        Private Sub UpdateLabels()
            ' A nonzero state of Caps Lock (20) shows the warning, but a nonzero state of Num Lock
            ' (144) hides the hint. Hidden rather than Collapsed keeps each label's layout space, so
            ' the dialog does not shift.
            If NativeMethods.GetKeyState(20) <> 0 Then
                Me.WarningLabel.Visibility = Visibility.Visible
            Else
                Me.WarningLabel.Visibility = Visibility.Hidden
            End If
            If NativeMethods.GetKeyState(144) <> 0 Then
                Me.HintLabel.Visibility = Visibility.Hidden
            Else
                Me.HintLabel.Visibility = Visibility.Visible
            End If
        End Sub

        <System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Sub InitializeComponent() Implements IComponentConnector.InitializeComponent
            If (Me._contentLoaded) Then
                Return
            End If
            Me._contentLoaded = True
            Dim resourceLocater As System.Uri = New System.Uri(ResourceLocator.alm(435519932), System.UriKind.Relative)
            System.Windows.Application.LoadComponent(Me, resourceLocater)
        End Sub

        <System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>
        Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements IComponentConnector.Connect
            ' Id 6 must be a PasswordBox; assigning it attaches Window_KeyUp to PasswordInput
            ' through its Handles clause.
            If (connectionId = 1) Then
                Me.CancelButton = CType(target, Button)
                Return
            End If
            If (connectionId = 2) Then
                Me.SubmitButton = CType(target, Button)
                Return
            End If
            If (connectionId = 3) Then
                Me.TitleLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 4) Then
                Me.WarningLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 5) Then
                Me.HintLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 6) Then
                Me.PasswordInput = CType(target, PasswordBox)
                Return
            End If
            ' Any id outside 1 to 6 stores nothing and only sets the loaded flag.
            Me._contentLoaded = True
        End Sub
    End Class
End Namespace
