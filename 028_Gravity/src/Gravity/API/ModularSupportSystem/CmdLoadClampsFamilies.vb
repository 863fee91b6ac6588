Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB


Namespace Gravity.API.ModularSupportSystem

    ''' <summary>
    ''' Manual transaction mode means the command opens its own transaction, so families are loaded
    ''' only inside the one in Execute.
    ''' </summary>
    <Transaction(TransactionMode.Manual)>
    <Regeneration(RegenerationOption.Manual)>
    <Journaling(JournalingMode.UsingCommandData)>
    Public Class CmdLoadClampsFamilies
        Implements IExternalCommand, IExternalCommandAvailability

        Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim uiapp As UIApplication = CommandData.Application
            Dim uidoc As UIDocument = uiapp.ActiveUIDocument
            Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
            Dim doc As Document = uidoc.Document

            ' Setting Parameters
            Dim oUtils As New CsClampUtils(doc, Gravity.API.DataStorageSettings.BuiltInSettings.Pipe)
            ' Leave before touching the disk or the document if the clamp settings step was
            ' cancelled or failed.
            If oUtils.IsCanceled Then
                Return Result.Cancelled
            End If
            If oUtils.Status = ClampStatus.SettingsError Then
                Return Result.Failed
            End If

            Dim oFilterSymbol = oUtils.FilterSymbol

            'Chercher le dossier pour les collier
            Dim strFolderClamp As String = GetFolderPaths(doc)
            If Not System.IO.Directory.Exists(strFolderClamp) Then
                Message = "Le dossier " & strFolderClamp & " n'existe pas !."
                Return Result.Failed
            End If

            ' récupérer les fichiers rfa dans un Dossier
            Dim sdirInfo() As String = System.IO.Directory.GetFiles(strFolderClamp, "*.rfa")

            ' The folder exists but holds no .rfa file. GetFiles searches only the top level, so
            ' families in subfolders are not seen.
            If sdirInfo.Count = 0 Then
                Message = "Aucun fichier famille (rfa) dans le dossier " & strFolderClamp
                Return Result.Failed
            End If

            Using t As New Transaction(doc, "LoadFamily")
                Try
                    t.Start()

                    'Load rfa's files in documment
                    For Each FileRFA As String In sdirInfo
                        ' si la famille n'existe pas alors :
                        If Not DirectCast(FindElementByName(doc, GetType(Family), System.IO.Path.GetFileNameWithoutExtension(FileRFA)), Family) Is Nothing Then Continue For
                        ' A file is loaded only when no Family in the project has exactly its file
                        ' name without the .rfa extension. The comparison is case-sensitive, so a
                        ' name that differs only in case is loaded again.
                        doc.LoadFamily(FileRFA)
                    Next

                    t.Commit()
                Catch ex As Exception
                    ' Any exception undoes the whole transaction, so no family from this run stays
                    ' loaded.
                    t.RollBack()
                    TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                    Return Result.Failed
                End Try
            End Using

            Return Result.Succeeded
        End Function

        ''' <summary>
        ''' Returns the clamp folder. The base path comes from the registry value for this Revit
        ''' version, or from the add-in's own folder. Inside it, CLAMPS is used, or MELRONO when
        ''' CLAMPS is absent. The result may not exist, and the caller checks it.
        ''' </summary>
        Private Function GetFolderPaths(doc As Document) As String
            Dim res As String = String.Empty

            ' Récupération de la version Révit
            Dim APP_VERSION As String = doc.Application.VersionNumber
            Dim LanguageName As String = String.Empty

            doc.Application.GetLibraryPaths()
            doc.Application.GetLibraryPaths.TryGetValue("French_INTL", LanguageName)

            Dim currentFolder As String = System.IO.Directory.GetParent(System.Reflection.Assembly.GetExecutingAssembly.Location).FullName

            ' Adding Familly
            ' Récupérer le moteur d'installation des familles
            Dim RevitFamiliesPath As String = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_LOCAL_MACHINE, APP_VERSION, "FAMILIES", "GravityFamilyBasePath", currentFolder, False)
            ' This falls back to the add-in folder when the registry path is missing or does not
            ' exist on disk.
            If Not System.IO.Directory.Exists(RevitFamiliesPath) Then RevitFamiliesPath = currentFolder
            'Chercher le dossier pour les collier
            res = System.IO.Path.Combine(RevitFamiliesPath, "CLAMPS")
            If Not System.IO.Directory.Exists(res) Then
                res = System.IO.Path.Combine(RevitFamiliesPath, "MELRONO")
            End If
            Return res
        End Function

        ''' <summary>
        '''     Function to find an element with a given name.
        ''' </summary>
        ''' <param name="doc">Document do hold this.</param>
        ''' <param name="targetType">Type of object to find.</param>
        ''' <param name="targetName">Name of the object to find.</param>
        ''' <returns>Element on success, null on failure.</returns>
        Private Function FindElementByName(doc As Document, targetType As System.Type, targetName As String) As Element
            ' Returns Nothing when no element of the type has that exact, case-sensitive name.
            Return New FilteredElementCollector(doc).
                OfClass(targetType).
                Where(Function(e) e.Name.Equals(targetName)).
                FirstOrDefault()
            ' Use a lambda expression or an anonymous delegate with a
            ' conditional statement to compare the Name property value
            ' with the target value passed by the caller function and
            ' return either "true" or "false".
        End Function
        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            ' The command is available only when a document is open and it is a project, not a
            ' family document.
            Return If(applicationData.ActiveUIDocument IsNot Nothing, Not applicationData.ActiveUIDocument.Document.IsFamilyDocument, False)
        End Function
    End Class
End Namespace
