' Revit external command that opens the routing-preference WPF window modally over Revit's main
' window and returns Succeeded once the window closes. A RoutingPreferenceDataException raised
' while it is shown is reported in an error dialog and turns the result into Failed.
Imports System.IO
Imports System.Reflection
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WPF.Preferences

<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)> _
Public Class CmdPreferenceImportSystem
    Implements IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability

    ' For TaskDialog
    Const TitleDialog As String = "Importe les préférences de routage Gravity"

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim document As Document = uiApp.ActiveUIDocument.Document
        Dim revitVersion As String = uiApp.Application.VersionNumber
        Dim dir As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        Dim PathSupportGravity = FileFolderAppUtils.GetCommonApplicationDataPath(revitVersion)
        Dim pathUserSupportGravity = FileFolderAppUtils.GetApplicationDataPath(revitVersion)
        Dim revitAssembly = Assembly.GetEntryAssembly

        Try
            'pour ouvrir wpf
            Dim wnd = New Gravity.WPF.RoutingPreference.MainWindow()
            ' The Owner handle ties the modal dialog to Revit's main window. The window's
            ' DialogResult is not read afterwards.
            Dim helper = New System.Windows.Interop.WindowInteropHelper(wnd) With {
            .Owner = uiApp.MainWindowHandle}
            wnd.ShowDialog()
        Catch DataException As RoutingPreferenceDataException
            ' The fixed TitleDialog constant labels the error dialog. Exceptions of any other type
            ' are not caught here and reach Revit.
            TaskDialogueUtility.ShowErrorDialog(TitleDialog, "Une erreur c'est produite lors de l'affichage des préférences de routage Gravity !.", DataException)

            Return Result.Failed
        End Try

        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Returns False when no document is open or the active one is a family document, which
        ' disables the command.
        Return applicationData.ActiveUIDocument IsNot Nothing AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function
End Class
