' Lets only one instance run by taking a named mutex at startup, then sets the UI culture from a
' per-user registry value before showing the main window.
Imports System.Windows
Imports Gravity.WIN.Common

Partial Class App

    Private Shared FAppMutex As System.Threading.Mutex


    <STAThread>
    Private Sub App_Startup(sender As Object, e As StartupEventArgs)

        Dim LAppMuxet As System.Threading.Mutex
        Dim LResult As Boolean
        ' LResult is True only when this call created the mutex, so False means another instance
        ' already holds it and the process exits.
        LAppMuxet = New System.Threading.Mutex(True, "fe836baa-9f08-4f8a-b268-01d3603fa3bf", LResult)
        FAppMutex = LAppMuxet
        If LResult = False Then
            Environment.Exit(0)
        Else
            Dim LVersion = FilesFolders.FileFolderWinUtils.GetAddInVersion
            Dim LLanguage = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKeyCurrentUser, LVersion, "APPLICATION", "Language", "", False)
            System.Threading.Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.GetCultureInfo(LLanguage)

            Dim LWnd = New MainWindow
            LWnd.Show()
        End If

        LAppMuxet.ReleaseMutex()

    End Sub


End Class
