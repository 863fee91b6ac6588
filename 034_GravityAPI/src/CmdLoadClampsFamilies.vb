' Loads clamp family files into the active project. Execute first lets CsClampUtils, built for the
' SamvazZoneAppartementCollective setting, cancel or fail the command. It then asks GetFolderPaths
' for the family folder and, in one transaction, loads each top-level .rfa file whose name is not
' already a Family in the document. Failures set Message, which Revit shows when Failed is
' returned.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings
Imports Gravity.API.ModularSupportSystem
Imports Gravity.WIN.Common
Imports System.IO

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdLoadClampsFamilies
    Implements IExternalCommand

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument

        Dim app As Application = uiApp.Application


        Dim doc As Document = uiDoc.Document

        Dim csClamp As CsClampUtils = New CsClampUtils(doc, BuiltInSettings.SamvazZoneAppartementCollective)

        ' A cancelled CsClampUtils ends the command quietly; missing schema data fails it without
        ' a message.
        If csClamp.IsCanceled Then
            Return Result.Cancelled
        ElseIf csClamp.Status = ClampStatus.NoSchemaData Then
            Return Result.Failed
        End If

        Dim selectedSymbol As FamilySymbol = csClamp.FilterSymbol

        Dim strFolderPaths As String = GetFolderPaths(doc)
        ' GetFolderPaths can return a SAMVAZ path it never checked, so existence is tested here.
        If Not Directory.Exists(strFolderPaths) Then
            Message = "Le dossier " & strFolderPaths & " n'existe pas !."
            Return Result.Failed
        End If

        ' Only the folder itself is searched, not its subfolders.
        Dim filesName = Directory.GetFiles(strFolderPaths, "*.rfa")
        If filesName.Count = 0 Then
            Message = "Aucun fichier famille (rfa) dans le dossier " & strFolderPaths
            Return Result.Failed
        End If


        Using t As Transaction = New Transaction(doc, "LoadFamily")
            Try
                t.Start()

                For Each FilePath In filesName
                    ' Matching compares the file name without extension to Family names with a
                    ' case-sensitive Equals. A family already loaded is skipped, so it is never
                    ' reloaded or updated from the file.
                    Dim eFamily As Family = FindElementByName(doc, GetType(Family), Path.GetFileNameWithoutExtension(FilePath))
                    If eFamily Is Nothing Then
                        doc.LoadFamily(FilePath)
                    End If
                Next
                t.Commit()
            Catch e As Exception
                ' One failing file rolls back every family loaded in this run.
                t.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, e.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Reads the base folder through CsRegistre.GetRegSZ under HKEY_CURRENT_USER, passing the Revit
    ''' version number, FAMILIES, GravityFamilyBasePath and the add-in assembly folder. If the
    ''' result is not an existing folder, the assembly folder is used instead. The CLAMPS subfolder
    ''' is preferred; otherwise SAMVAZ is returned without an existence check, e.g. base\CLAMPS when
    ''' it exists, else base\SAMVAZ.
    ''' </summary>
    Private Function GetFolderPaths(ByVal doc As Document) As String
        Dim strFolderPaths As String = String.Empty
        Dim strRevitVersion As String = doc.Application.VersionNumber
        Dim strLanguage As String = String.Empty
        Dim dic As Dictionary(Of String, String) = doc.Application.GetLibraryPaths
        Dim res = doc.Application.GetLibraryPaths.TryGetValue("French_INTL", strLanguage)
        Dim strExecutingDirectory As String = Directory.GetParent(System.Reflection.Assembly.GetExecutingAssembly.Location).FullName
        Dim revAppPath As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKEY_CURRENT_USER,
                                                                     strRevitVersion,
                                                                     "FAMILIES",
                                                                     "GravityFamilyBasePath",
                                                                     strExecutingDirectory,
                                                                     False)
        If Not Directory.Exists(revAppPath) Then
            revAppPath = strExecutingDirectory
        End If
        strFolderPaths = Path.Combine(revAppPath, "CLAMPS")
        If Not Directory.Exists(strFolderPaths) Then
            strFolderPaths = Path.Combine(revAppPath, "SAMVAZ")
        End If
        Return strFolderPaths
    End Function

    Private Function FindElementByName(ByVal doc As Document, ByVal targetType As Type, ByVal targetName As String) As Element
        ' Returns the first element of targetType whose Name equals targetName exactly, or Nothing
        ' when none does.
        Return New FilteredElementCollector(doc).OfClass(targetType).Where(Function(e) e.Name.Equals(targetName)).FirstOrDefault
    End Function

End Class
