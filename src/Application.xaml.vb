Imports System.Windows

''' <summary>
''' Partial class; StartupUri in Application.xaml opens MainWindow at launch.
''' </summary>
Public Class Application

  ' Application-level events, such as Startup, Exit, and DispatcherUnhandledException
  ' can be handled in this file.

End Class
