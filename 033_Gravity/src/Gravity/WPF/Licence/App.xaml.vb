' Runs the licence application's startup. A named mutex lets only one copy run, and a second copy
' exits at once. It then checks the command line for the about switch and sets the UI culture from
' a registry value found under the add-in version. Finally it shows either the about window or the
' main licence window.
Option Compare Text

Imports System.Globalization
Imports System.Threading
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WIN.Common.FilesFolders

Namespace Gravity.WPF.Licence
    Class App
        Inherits Application

        Private mtx As Mutex

        <STAThread>
        Private Sub App_Startup(sender As Object, e As StartupEventArgs)
            'gestion du mutex pour une seule instance
            Dim IsNewInstance As Boolean
            ' The mutex is created with a request for initial ownership. IsNewInstance comes back
            ' False when another process already holds a mutex with this name.
            mtx = New Mutex(True, "504bf4e2-9c92-4ed9-bbfc-fa5733a2baf8", IsNewInstance)
            'gestion du message si pas seule instance
            If IsNewInstance = False Then
                ' A duplicate instance ends the whole process with exit code 0 before any culture
                ' or window is set up, so the Exit Sub after it is never reached.
                Environment.Exit(0)
                Exit Sub
            End If


            Dim AboutMode As Boolean = False
            ' Any argument that equals the switch turns About mode on. Under Option Compare Text
            ' the match ignores case, so /aboutgravity also counts.
            For i As Integer = 0 To e.Args.Length - 1
                If e.Args(i) = "/AboutGravity" Then
                    AboutMode = True
                End If
            Next

            Dim AddInVersion As String = FileFolderWinUtils.GetAddInVersion
            ' The language is read from HKEY_LOCAL_MACHINE under the key named by the add-in
            ' version. The culture is set before any window is built, so those windows load their
            ' resources in that language.
            Dim LatestAddInLanguage As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKEY_LOCAL_MACHINE, AddInVersion, "APPLICATION", "Language", "", False)
            Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(LatestAddInLanguage)

            If AboutMode Then
                OpenAbout(AddInVersion)
            Else
                'ouvre la page principale
                Dim MainApp As New MainLicence With {.WindowStartupLocation = WindowStartupLocation.CenterScreen, .ShowInTaskbar = True}
                MainApp.Show()
            End If
            ' Ownership taken when the mutex was created is given back once the chosen window has
            ' been shown.
            mtx.ReleaseMutex()
        End Sub


        ''' <summary>
        ''' The about window is built from the running assembly's info and a licence manager that
        ''' has already run GetValidLicence. The window's licence manager button is disabled and it
        ''' stays on top.
        ''' </summary>
        Private Sub OpenAbout(AddInVersion As String)
            Dim ExecAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
            Dim AppAssemblyInfo As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(ExecAssembly)
            Dim LicenceManager As New Manager.CsLicenceManager(TypeAddin.GravityBase, TypeLicence.Free, True, False, False)
            LicenceManager.GetValidLicence()

            Dim AboutApp As New AboutGravity(LicenceManager, False, AddInVersion, False) With
                {.ApplicationTitle = "", .ParentAssembyInfos = AppAssemblyInfo, .EnabledBtnLicenseManager = False, .Topmost = True}
            AboutApp.Show()

        End Sub

    End Class
End Namespace
