' Code-behind for a password-change dialog with old, new and confirm password boxes, Save and
' Close buttons, and several labels. The constructor calls InitializeComponent, whose markup load
' calls Connect for each numbered element to fill the WithEvents fields. The Handles clauses on
' those fields take effect only once Connect has assigned them. Every handler and both state
' helpers hand their work to a RuntimeLoader call keyed by a string, with the window as the first
' array element.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup

Namespace App.Windows
    <Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Public NotInheritable Class ChangePasswordWindow
        Inherits Window
        Implements IComponentConnector

        ''' <summary>
        ''' Connect fills this from element id 1 by casting to this window's own type, so that
        ''' element must be a ChangePasswordWindow or the cast throws.
        ''' </summary>
        Friend WithEvents ParentWindow As ChangePasswordWindow

        Friend WithEvents SaveButton As Button

        Friend WithEvents CloseButton As Button

        Friend WithEvents StatusLabel As Label

        Friend WithEvents OldPasswordLabel As Label

        Friend WithEvents NewPasswordLabel As Label

        Friend WithEvents ConfirmPasswordLabel As Label

        ''' <summary>
        ''' Assigning the three password boxes in Connect is what attaches Window_KeyUp to them;
        ''' until then only the window's own KeyUp reaches that handler.
        ''' </summary>
        Friend WithEvents OldPasswordBox As PasswordBox

        Friend WithEvents NewPasswordBox As PasswordBox

        Friend WithEvents MessageLabel As Label

        Friend WithEvents ConfirmPasswordBox As PasswordBox

        ''' <summary>
        ''' Set before LoadComponent runs, so a repeated InitializeComponent call returns at once
        ''' instead of loading the markup again.
        ''' </summary>
        Private _contentLoaded As Boolean

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "n6mXk-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub Window_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
            ' The array holds the CancelEventArgs itself, so setting its Cancel property through
            ' the array keeps the window open.
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "%^m]3-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub Window_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyUp, OldPasswordBox.KeyUp, NewPasswordBox.KeyUp, ConfirmPasswordBox.KeyUp
            ' Four sources feed this handler, so a key released inside a password box arrives both
            ' from the box and from the window.
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "@(7O2-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CloseButton.Click
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "7t)d4-RU8h", New Object() {Me, sender, e})
        End Sub

        Private Sub RefreshState()
            ' Takes no event data, so only the window instance goes into the array.
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), ":d$-Q-RU8h", New Object() {Me})
        End Sub

        Private Sub ResetState()
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "!=:)#-RU8h", New Object() {Me})
        End Sub

        Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles SaveButton.Click
            Call RuntimeLoader.afp().yz(RuntimeLoader.afq(), "dp"".H-RU8h", New Object() {Me, sender, e})
        End Sub

        <System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>
        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Public Sub InitializeComponent() Implements IComponentConnector.InitializeComponent
            If (Me._contentLoaded) Then
                Return
            End If
            Me._contentLoaded = True
            Dim resourceLocater As System.Uri = New System.Uri(ResourceLocator.alm(435520672), System.UriKind.Relative)
            System.Windows.Application.LoadComponent(Me, resourceLocater)
        End Sub

        <System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Never)>
        <System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>
        Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements IComponentConnector.Connect
            ' Ids are tested in turn until one matches; for example, id 8 stores target as
            ' OldPasswordBox and returns.
            If (connectionId = 1) Then
                Me.ParentWindow = CType(target, ChangePasswordWindow)
                Return
            End If
            If (connectionId = 2) Then
                Me.SaveButton = CType(target, Button)
                Return
            End If
            If (connectionId = 3) Then
                Me.CloseButton = CType(target, Button)
                Return
            End If
            If (connectionId = 4) Then
                Me.StatusLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 5) Then
                Me.OldPasswordLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 6) Then
                Me.NewPasswordLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 7) Then
                Me.ConfirmPasswordLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 8) Then
                Me.OldPasswordBox = CType(target, PasswordBox)
                Return
            End If
            If (connectionId = 9) Then
                Me.NewPasswordBox = CType(target, PasswordBox)
                Return
            End If
            If (connectionId = 10) Then
                Me.MessageLabel = CType(target, Label)
                Return
            End If
            If (connectionId = 11) Then
                Me.ConfirmPasswordBox = CType(target, PasswordBox)
                Return
            End If
            ' Reached only for ids outside 1 to 11, which store nothing and just mark the content
            ' as loaded.
            Me._contentLoaded = True
        End Sub
    End Class
End Namespace
