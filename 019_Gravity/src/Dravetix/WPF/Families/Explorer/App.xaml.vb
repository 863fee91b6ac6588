' Allows only one running instance through a named mutex, then shows the main window, minimized
' when a /StartMinimized argument is given; Option Compare Text makes that match case-insensitive.
Option Compare Text
Imports System.Threading
Imports System.Windows

Namespace Gravity.WPF.Families.Explorer
Public Class App

    Private Shared _instanceMutex As Mutex

    <STAThread>
    Private Sub App_Startup(ByVal sender As Object, ByVal e As System.Windows.StartupEventArgs)
        ' Declare Mutex.
        Dim m As Mutex
        Dim createdNew As Boolean
        ' Create Mutex with Name its GUID.
        m = New Mutex(True, "c7939407-57f3-4453-b49d-eaa1c8a83f26", createdNew)
        ' The shared field keeps the named mutex handle open after ReleaseMutex, so later launches
        ' still get createdNew False and exit.
        _instanceMutex = m
        ' If already created, exit App.
        If createdNew = False Then
            Environment.Exit(0)
        End If
        Dim StartMinimized As Boolean = False
        For i = 0 To e.Args.Length - 1
            If e.Args(i) = "/StartMinimized" Then
                StartMinimized = True
            End If
        Next
        Dim Win As New MainWindow
        If StartMinimized Then
            Win.WindowState = WindowState.Minimized
        End If
        Win.Show()
        m.ReleaseMutex()
    End Sub

End Class
End Namespace
