Imports System.Windows


''' <summary>
''' Interaction logic for MainWindow.xaml
''' </summary>
Partial Public Class MainWindow 
  Inherits Window

  ''' <summary>
  ''' All eight gauges are configured in XAML; InitializeComponent creates them.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
  
  End Sub

End Class
