' Lets only one copy of the application run, using a named mutex: a second launch exits at once,
' while the first shows the main window, minimized if the command line asks for it.
Option Compare Text
Imports System.Security.Permissions
Imports System.Threading
Imports System.Windows

Namespace Gravity.WPF.RoutingPreference
Public Class App
    Private Shared appMutex As Mutex
    <STAThread()>
    Private Sub App_Startup(sender As System.Object, e As System.Windows.StartupEventArgs)
        Dim createdNew As Boolean
        appMutex = New Mutex(True, "bdaea57b-dfb2-4130-90cd-6ca82eb1d948", createdNew)

        If Not createdNew Then
            'app is already running! Exiting the application
            Environment.Exit(0)
        Else
            Dim bRunningMinimized As Boolean = False
            Dim iI As Integer
            For iI = 0 To e.Args.Length - 1
                ' Option Compare Text makes this comparison case-insensitive, so "/startminimized"
                ' also sets the flag; any other arguments are ignored.
                If e.Args(iI) = "/StartMinimized" Then
                    bRunningMinimized = True
                End If
            Next
            Dim oMainForm As New MainWindow
            If bRunningMinimized = True Then
                oMainForm.WindowState = WindowState.Minimized
            End If
            oMainForm.Show()
        End If
        appMutex.ReleaseMutex()

    End Sub

End Class
End Namespace
