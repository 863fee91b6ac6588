' Revit external application entry point for the files upgrader. OnStartup records the Revit
' version and publishes the instance through the shared ThisApp field. OnShutdown closes the
' modeless window if it is still visible.
Imports Autodesk.Revit.UI

Namespace Gravity.API.FilesUpgrader
''' <summary>
''' This class will serve as the entry for the Revit 
''' External Application add in mode
''' </summary>
Public Class UpgraderApplication
    Implements IExternalApplication
#Region "Properties"

    Private m_WpfWnd As ModelessMvvmFilesUpgrader
    Private m_AddinVersion As String
    ''' <summary>
    ''' Set in OnStartup so other code can reach the running instance through this shared field.
    ''' </summary>
    Friend Shared ThisApp As UpgraderApplication = Nothing

#End Region
#Region "Methods"
    Public Function OnShutdown(application As UIControlledApplication) As Result Implements IExternalApplication.OnShutdown

        ' The window is closed only if it exists and is visible.
        If (Not m_WpfWnd Is Nothing AndAlso m_WpfWnd.Visibility = System.Windows.Visibility.Visible) Then
            m_WpfWnd.Close()
        End If
        Return Result.Succeeded
    End Function
    Public Function OnStartup(uicapp As UIControlledApplication) As Result Implements IExternalApplication.OnStartup
        m_AddinVersion = uicapp.ControlledApplication.VersionNumber
        m_WpfWnd = Nothing
        ThisApp = Me
        Return Result.Succeeded
    End Function
    Public Sub ShowForm(uiapp As UIApplication)
        ' Any window already open is closed and released before another is shown.
        If Not m_WpfWnd Is Nothing Then
            m_WpfWnd.Close()
            m_WpfWnd = Nothing
        End If

        Dim parentHandle As IntPtr = uiapp.MainWindowHandle
        Dim rvtUi As System.Windows.Window = m_WpfWnd
    End Sub
    Public Sub WakeFormUp()
    End Sub

#End Region
End Class
End Namespace
