' Opens the files upgrader window over Revit and waits until it closes. Execute takes the
' application and version number from the command data. It then finds the WPF window behind
' Revit's main handle and walks its logical tree for document panes. The first pane found sets the
' upgrader window's height. Any exception raised on the way is shown in a task dialog, and the
' command still reports success.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.UI
Imports Gravity.API.DataExtention
Imports System.Windows
Imports Xceed.Wpf.AvalonDock.Controls

Namespace Global.Gravity.API.FilesUpgrader
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual)>
Public Class CmdFilesUpgrader
    Implements IExternalCommand, IExternalCommandAvailability

    Private _UiApp As UIApplication = Nothing
    Private _Uidoc As UIDocument
    Private _App As Autodesk.Revit.ApplicationServices.Application
    Dim WndUpgrader As ModelessMvvmFilesUpgrader

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        _UiApp = commandData.Application
        _Uidoc = _UiApp.ActiveUIDocument
        _App = _UiApp.Application
        Dim VersionNumber As String = _UiApp.Application.VersionNumber
        Try

            Dim hWndRevit As IntPtr = _UiApp.MainWindowHandle
            ' TryCast yields Nothing when the root visual is not a Window. The search below then
            ' finds nothing, and the upgrader keeps its default height.
            Dim mainWindow As System.Windows.Window = TryCast(System.Windows.Interop.HwndSource.FromHwnd(hWndRevit).RootVisual, System.Windows.Window)
            ' The iterator is lazy: nothing is walked until FirstOrDefault, and the walk stops at
            ' the first match.
            Dim LayoutDocumentPaneControlS = FindLogicalChildren(Of LayoutDocumentPaneControl)(mainWindow)

            WndUpgrader = New ModelessMvvmFilesUpgrader(commandData, VersionNumber)
            ' A WPF window cannot take a Win32 handle as its Owner directly, so the interop helper
            ' sets it. CenterOwner can then centre the window on Revit.
            Dim unwrappedParent = New System.Windows.Interop.WindowInteropHelper(WndUpgrader)
            unwrappedParent.Owner = hWndRevit
            WndUpgrader.WindowStartupLocation = System.Windows.WindowStartupLocation.CenterOwner
            ' The height follows the first document pane, minus 50. If no pane is found, the
            ' window keeps its default height.
            Dim FirstPane = LayoutDocumentPaneControlS.FirstOrDefault()
            If FirstPane IsNot Nothing Then WndUpgrader.Height = FirstPane.ActualHeight - 50
            ' ShowDialog blocks, so Execute does not return until the upgrader window is closed.
            WndUpgrader.ShowDialog()
        Catch exception As Exception
            TaskDialog.Show("Une erreur c'est produite lors des mise à niveau de fichiers !.", exception.ToString())
        End Try

        Return Result.Succeeded
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return True
    End Function

    ''' <summary>
    ''' Depth-first walk of the logical tree: a matching node is yielded before its own descendants.
    ''' Children that are not DependencyObjects become Nothing, fail the type test, and end their
    ''' branch at the null check.
    ''' </summary>
    Private Iterator Function FindLogicalChildren(Of T As DependencyObject)(ByVal depObj As DependencyObject) As IEnumerable(Of T)
        If depObj IsNot Nothing Then
            For Each rawChild As Object In LogicalTreeHelper.GetChildren(depObj)
                Dim child As DependencyObject = TryCast(rawChild, DependencyObject)
                If TypeOf child Is T Then
                    Yield TryCast(child, T)

                End If

                For Each childOfChild As T In FindLogicalChildren(Of T)(child)
                    Yield childOfChild
                Next
            Next
        End If
    End Function

End Class
End Namespace
