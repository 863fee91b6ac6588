' Opens a non-modal WPF window, owned by Revit's main window, that shows family previews. The
' family list comes from a serialized list file when that file exists; otherwise the window loads
' the families found in a folder. Show returns at once, so Execute reports success while the
' window stays open. Only RoutingPreferenceDataException is turned into a Failed result.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.Windows.Interop
Imports Gravity.API.RoutingPreference
Imports Gravity.WIN.Common.FilesFolders.FileFolderAppUtils
Imports Gravity.WPF

''' <summary>
''' Commande d'affichage des familles importées
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdListFamilies
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private Const TitleDialog As String = "Liste des Familles importées"

    ''' <summary>
    ''' Executeur de la commande
    ''' </summary>
    ''' <param name="commandData"></param>
    ''' <param name="message"></param>
    ''' <param name="elements"></param>
    ''' <returns></returns>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim doc As Document = uiApp.ActiveUIDocument.Document
        Dim assemblyPath As String = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        Dim addinVersion As String = uiApp.Application.VersionNumber
        Dim appData As String = GetCommonApplicationDataPath(addinVersion)
        Dim userAppData As String = GetApplicationDataPath(addinVersion)

        Try
            Dim winHandle As IntPtr = uiApp.MainWindowHandle

            Dim wndListFamilies As New ListFamilies
            ' Owner ties the window to Revit's main window; Topmost also keeps it above other
            ' windows.
            Dim winhelp As New WindowInteropHelper(wndListFamilies) With {.Owner = uiApp.MainWindowHandle}

            With wndListFamilies
                .Topmost = True
                ' Set before the families are loaded into the window.
                .ImageHeight = 64

                ' A saved list takes priority: when the file exists, its deserialized entries go
                ' to LoadFamilies, and the folder scan is used only when the file is missing.
                If IO.File.Exists("D:\ListFamilies.xml") Then
                    Dim ListFamilies As List(Of String) = New List(Of String)
                    SerializeList.Deserialize(ListFamilies, "D:\ListFamilies.xml")
                    .LoadFamilies(ListFamilies)
                Else
                    .LoadFamiliesFromPath("D:\Revit Gravity\2023\Familles\Gravity\PE-HD")
                End If
                ' Show does not block, unlike ShowDialog, so the command ends while the window
                ' remains open and no result from it is read.
                .Show()

            End With

        Catch ex As RoutingPreferenceDataException
            ' Only RoutingPreferenceDataException is handled; other exceptions propagate to Revit.
            TaskDialogueUtility.ShowErrorDialog(TitleDialog,
                                       "Une erreur c'est produite lors de l'affichage des familles importées !.", ex)
            Return Result.Failed
        End Try

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Determine si la commande est executable
    ''' </summary>
    ''' <param name="applicationData"></param>
    ''' <param name="selectedCategories"></param>
    ''' <returns></returns>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        ' Enabled only when a project document is active; disabled with no open document and in
        ' the family editor.
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If

    End Function

End Class
