' Holds the shared `UIControlledApplication` reference along with constants for data folder names,
' XML file names and registry key and value names used by the explorer commands. The constructor
' stores the application it receives in a shared field, and `MainUicApp` returns that field; it
' returns Nothing until an instance has been constructed. `ShowErrorDialog` shows a Revit error
' task dialog.
Imports System
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB

Public Class Application
    Private Shared m_UicApp As UIControlledApplication
    Public Const DefaultExternalExplorerDatasPath As String = "ExternalExplorer"
    Public Const DefaultExternalExplorerListImport As String = "ExternalExplorer\ListImport"
    Public Const DefaultExternalExplorerTreeDatas As String = "ExternalExplorer\TreeDatas"
    Public Const DefaultXmlDataFamilyPathsFile As String = "DataFamilyPaths.xml"
    Public Const DefaultXmlDatasClassificationFile As String = "Classification.xml"
    ''' <summary>
    ''' Same file name that `CmdLoadTempList` builds by literal when it reads the temporary import
    ''' list.
    ''' </summary>
    Public Const DefaultXmlImportTempListFile As String = "TempListFiles.elx"

    Public Const REG_KEY_EXTERNAL_EXPLORER As String = "EXTERNAL EXPLORER"
    Public Const REG_KEYVALUE_PATH_FAMILIES As String = "DefaultFamilyPath"
    Public Const REG_KEYVALUE_PATH_LISTIMPORT As String = "LocationListImport"
    Public Const REG_KEYVALUE_PATH_TREEDATAS As String = "LocationTreeDatasPath"
    Public Const REG_KEYVALUE_PATH_FINDCURRENTFOLDER As String = "FindCurrentFolder"
    Public Const REG_KEYVALUE_PATH_MINIMIZEIMAGE As String = "MinimizeImage"
    Public Const REG_KEYVALUE_PATH_FILTERCOLUMN As String = "AllowRecordFiltering"
    Public Shared ReadOnly Property MainUicApp() As UIControlledApplication
        Get
            Return m_UicApp
        End Get
    End Property

    ''' <summary>
    ''' Each construction overwrites the shared field, so `MainUicApp` always reflects the most
    ''' recently passed application.
    ''' </summary>
    Public Sub New(UicApp As UIControlledApplication)
        m_UicApp = UicApp
        Dim id As AddInId = UicApp.ActiveAddInId
        Dim addInGuid As Guid = id.GetGUID()
        Dim VersionName As String = id.GetAddInName()
    End Sub

    Public Shared Sub ShowErrorDialog(title As String, message As String)
        Dim taskDialog As New TaskDialog(title)
        taskDialog.MainInstruction = message
        ' Turning off the automatic prefix keeps the caller's title exactly as given instead of
        ' prefixing it with the add-in name.
        taskDialog.TitleAutoPrefix = False
        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconError

        taskDialog.Show()
    End Sub

End Class
