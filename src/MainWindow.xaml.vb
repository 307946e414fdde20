Imports System.Windows


''' <summary>
''' Interaction logic for MainWindow.xaml
''' </summary>
Partial Public Class MainWindow 
  Inherits Window

  ''' <summary>
  ''' All eight gauges are configured in XAML; InitializeComponent creates them.
  ''' The LogIn dialog shows first; where it is cancelled, the window closes unshown and the program ends.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
    If New LogIn().ShowDialog() <> True Then
      Me.Close()
    End If
  
  End Sub

End Class
