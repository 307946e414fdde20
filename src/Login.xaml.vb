' Login dialog: OK accepts it, the close button dismisses it, and dragging the title bar moves the
' borderless-style window.
Imports System.Windows
Imports System.Windows.Input


Partial Public Class LogIn
  Inherits System.Windows.Window

  Public Sub New()
    InitializeComponent()
    Me.TextBoxUserName.Focus()

  End Sub

  Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ButtonOK.Click
    ' Setting DialogResult on a window shown with ShowDialog closes it and makes ShowDialog return
    ' True.
    Me.DialogResult = True
  End Sub

  Private Sub TitleBar_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
    Me.DragMove()
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    ' Closing without setting DialogResult makes ShowDialog return False.
    Me.Close()
  End Sub

End Class
