' Revit command that loads every family path listed in a fixed temporary list file,
' `TempListFiles.elx`. That file sits in the machine-wide application data folder under
' `Gravity\Common Datas\ExternalExplorer\ListImport`. `Execute` reads the list through
' `GetTempListImportFiles`, asks for confirmation with `MessagesDlg.ShowLoadFamilies`, then calls
' `LoadFamilies`. `LoadFamilies` loads every path inside one transaction and reports how many
' `LoadFamily` calls returned True. A missing list file gives an empty list, and the user sees the
' "no family" message. The command is available only while a project document is active.
Imports System
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.Attributes

Imports System.Xml
Imports System.Collections.Generic
Imports System.Web
Imports System.IO
Imports System.Linq

Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.UI


<Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdLoadTempList
    Implements Autodesk.Revit.UI.IExternalCommand, IExternalCommandAvailability


    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document

        ' No dialog here: the list always comes from the fixed temporary file.
        Dim ListLoad As List(Of String) = GetTempListImportFiles()
        If ListLoad.Count > 0 Then
            Dim Confirmed = MessagesDlg.ShowLoadFamilies(ListLoad.Count)
            If Confirmed Then
                Try
                    LoadFamilies(doc, ListLoad)

                Catch ex As Exception
                    message = ex.Message
                    ' The transaction has already been rolled back in `LoadFamilies`, so nothing
                    ' from this run stays in the document.
                    Return Result.Failed
                End Try
            End If
        Else
            MessagesDlg.ShowInfoDialog("Charge des Familles", "Aucune famille disponible !.")
        End If

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Same counting rule as the custom-list command. For example, 4 paths with 4 accepted returns
    ''' 4 and shows "4 Famille(s) sur 4".
    ''' </summary>
    Public Function LoadFamilies(ByVal doc As Document, ByVal ListLoad As List(Of String)) As Integer
        Dim Nbre As Integer
        Dim versionName = doc.Application.VersionNumber
        Dim filename As String = String.Empty
        If ListLoad.Count > 0 Then
            ' A single transaction means one failing `LoadFamily` call throws, undoes the whole
            ' batch and rethrows.
            Using t As New Transaction(doc, "Load Families")
                Try
                    t.Start()
                    For Each filename In ListLoad
                        If doc.LoadFamily(filename) Then Nbre += 1
                    Next
                    ' Regeneration runs before commit so the document is updated with the new
                    ' families inside the same transaction.
                    doc.Regenerate()
                    t.Commit()
                Catch ex As Exception
                    t.RollBack()
                    Throw
                End Try

            End Using
        End If

        Dim taskDialog = New TaskDialog("Charger des familles")
        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        taskDialog.MainContent = String.Format("{0} Famille(s) sur {1} ont été chargé(s) dans ce document !.", Nbre, ListLoad.Count)
        taskDialog.Show()

        Return Nbre
    End Function

    Private Function GetTempListImportFiles() As List(Of String)

        Dim ListFams As List(Of String) = New List(Of String)
        'Chargement du fichier TempList
        Dim appdataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        ' The folder is built from the common application data path, not from the registry or the
        ' `Application` constants.
        Dim ListPath As String = Path.Combine(appdataFolder, "Gravity\Common Datas\ExternalExplorer\ListImport")
        Dim FileTempListPath = Path.Combine(ListPath, "TempListFiles.elx")

        ' Without the file the returned list stays empty, which `Execute` treats as "nothing to
        ' load".
        If File.Exists(FileTempListPath) Then
            Dim xmlDoc As New XmlDocument()
            Dim xmlRoot As XmlNode
            With xmlDoc
                xmlDoc.Load(FileTempListPath)
                ' Takes the first "root" element and uses each direct child's text as one family
                ' path, in document order.
                xmlRoot = xmlDoc.GetElementsByTagName("root")(0)
                For Each valueSource As XmlNode In xmlRoot.ChildNodes
                    ListFams.Add(valueSource.InnerText)
                Next
            End With
        End If

        Return ListFams

    End Function

    ''' <summary>
    ''' Disabled when no document is open or when the active document is a family.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

End Class
