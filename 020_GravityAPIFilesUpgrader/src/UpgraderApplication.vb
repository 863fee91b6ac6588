' Revit external application: OnStartup records the Revit version number and publishes the
' instance through the shared ThisApp field, and OnShutdown closes the modeless upgrader window if
' it is still visible. ShowForm closes and forgets any window already held before going on.
Imports System.Windows
Imports Autodesk.Revit.UI

Imports Gravity.API.FilesUpgrader.MVVM
Public Class UpgraderApplication
    Implements IExternalApplication

    Private m_WpfWnd As ModelessMvvmFilesUpgrader = Nothing

    Private m_AddinVersion As String

    ''' <summary>
    ''' Set in OnStartup, so it stays Nothing until Revit has started the add-in.
    ''' </summary>
    Friend Shared ThisApp As UpgraderApplication = Nothing

    Public Function OnShutdown(ByVal application As UIControlledApplication) As Result Implements IExternalApplication.OnShutdown
        If m_WpfWnd IsNot Nothing AndAlso m_WpfWnd.Visibility = Visibility.Visible Then
            m_WpfWnd.Close()
        End If

        Return Result.Succeeded
    End Function

    Public Function OnStartup(ByVal uicapp As UIControlledApplication) As Result Implements IExternalApplication.OnStartup
        m_AddinVersion = uicapp.ControlledApplication.VersionNumber

        m_WpfWnd = Nothing

        ThisApp = Me

        Return Result.Succeeded
    End Function

    Public Sub ShowForm(ByVal uiapp As UIApplication)
        If m_WpfWnd IsNot Nothing Then
            m_WpfWnd.Close()
            m_WpfWnd = Nothing
        End If

        Dim hwndRevit = uiapp.MainWindowHandle

        Dim wnd = m_WpfWnd
    End Sub

    Public Sub WakeFormUp()

    End Sub
End Class
