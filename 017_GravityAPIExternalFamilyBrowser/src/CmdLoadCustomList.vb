' Revit command that lets the user pick a list file, reads a family path from each child of its
' first "root" element, asks for confirmation and loads every path into the active project in one
' transaction. `Execute` calls `OpenListFile`. That method gets a starting folder from
' `GetExplorerListImportPath`, which prefers a registry-configured folder and otherwise uses
' ListImport under the common data path. It then shows `OpenFile` and parses the chosen XML.
' `MessagesDlg.ShowLoadFamilies` then asks for confirmation, and `LoadFamilies` does the loading
' and reports the count. `Option Compare Text` makes string comparisons in this file
' case-insensitive.
Option Compare Text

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
Imports Gravity.WIN.Common.RegistreUtils


''' <summary>
''' Manual mode means Revit opens no transaction for the command, which is why `LoadFamilies` starts
''' its own.
''' </summary>
<Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
Public Class CmdLoadCustomList
    Implements Autodesk.Revit.UI.IExternalCommand, IExternalCommandAvailability


    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document


        ' A cancelled dialog also yields an empty list, so cancelling lands in the "no family"
        ' message below.
        Dim ListLoad As List(Of String) = OpenListFile()

        If ListLoad.Count > 0 Then
            Dim Confirmed = MessagesDlg.ShowLoadFamilies(ListLoad.Count)
            ' If the user answers No, nothing is loaded and the command still reports success.
            If Confirmed Then
                Try
                    LoadFamilies(doc, ListLoad)

                Catch ex As Exception
                    ' `LoadFamilies` has already rolled back and rethrown, so the exception text
                    ' becomes the failure message Revit shows.
                    message = ex.Message
                    Return Result.Failed
                End Try
            End If
        Else
            MessagesDlg.ShowInfoDialog("Charge des Familles", "Aucune famille disponible !.")
        End If

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Counts the paths for which `LoadFamily` returns True. A False result is simply not counted
    ''' and does not stop the loop. For example, five paths with three accepted give "3 Famille(s)
    ''' sur 5", and the method returns 3.
    ''' </summary>
    Public Function LoadFamilies(ByVal doc As Document, ByVal ListLoad As List(Of String)) As Integer
        Dim Nbre As Integer
        Dim versionName = doc.Application.VersionNumber
        Dim filename As String = String.Empty
        If ListLoad.Count > 0 Then
            ' One transaction for all files: any exception rolls back every family loaded so far
            ' and is rethrown to the caller.
            Using t As New Transaction(doc, "Load Families")
                Try
                    t.Start()
                    For Each filename In ListLoad
                        If doc.LoadFamily(filename) Then Nbre += 1
                    Next
                    doc.Regenerate()
                    t.Commit()
                Catch ex As Exception
                    t.RollBack()
                    Throw
                End Try

            End Using
        End If

        ' Reached only when no exception occurred; with an empty list it reports "0 sur 0".
        Dim taskDialog = New TaskDialog("Charge des familles")
        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
        taskDialog.MainContent = String.Format("{0} Famille(s) sur {1} ont été chargé(s) dans ce document !.", Nbre, ListLoad.Count)
        taskDialog.Show()

        Return Nbre
    End Function

    Private Function OpenListFile() As List(Of String)

        Dim Canceled As Boolean = False
        ' Parameters passed (True, False) select the common, not per-user, data folder in the
        ' fallback.
        Dim ListPath As String = GetExplorerListImportPath(True, False)

        Dim FileName As String

        Dim xmlDoc As XmlDocument
        Dim xmlRoot As XmlNode
        Dim ListFams As List(Of String) = New List(Of String)

        'OpenFileDialog
        If ListPath = String.Empty Then
            ' When no import folder can be located, the dialog starts in the user's Documents
            ' folder.
            ListPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End If
        FileName = OpenFile(Canceled, ListPath)

        If Not Canceled Then
            xmlDoc = New XmlDocument()
            xmlDoc.Load(FileName)
            ' Only the first "root" element in the document is used. Each direct child's
            ' `InnerText` is taken as a path without trimming or existence checks, and a file with
            ' no root gives an empty list.
            xmlRoot = xmlDoc.GetElementsByTagName("root")(0)
            If xmlRoot IsNot Nothing Then
                For Each valueSource As XmlNode In xmlRoot.ChildNodes
                    ListFams.Add(valueSource.InnerText)
                Next
            End If
        End If

        Return ListFams

    End Function

    Private Function GetExplorerListImportPath(ByVal FindFolder As Boolean, Optional ByVal UserDatas As Boolean = False) As String
        Dim CustomPath As String = String.Empty
        Dim ListImportPath As String = String.Empty

        ' Reads the `LocationListImport` string from the registry through `CsRegistre`, with an
        ' empty default when the value is absent.
        CustomPath = CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_LOCAL_MACHINE, "Win", Application.REG_KEY_EXTERNAL_EXPLORER, Application.REG_KEYVALUE_PATH_LISTIMPORT, String.Empty, False)
        Dim exists As Boolean = False
        If CustomPath <> String.Empty Then
            If Directory.Exists(CustomPath) Then
                exists = True
            End If
        End If

        ' Fallback path is `<common data path>\Datas\ExternalExplorer\ListImport`.
        If Not exists Then
            'Par Rapport  au dossier Commun ProgramData
            CustomPath = Path.Combine(GetExplorerDefaultDatasPath(UserDatas), "ListImport")

            If Directory.Exists(CustomPath) Then
                exists = True
            End If

        End If

        If exists Then
            ListImportPath = CustomPath
        Else
            ' When neither folder exists, the fallback path is returned only if `ExistXmlDatas`
            ' finds one of its two XML files; otherwise the result is empty.
            If ExistXmlDatas(CustomPath) Then
                ListImportPath = CustomPath
            End If
        End If

        Return ListImportPath
    End Function

    ''' <summary>
    ''' True selects the per-user application data folder, False the machine-wide one; both get the
    ''' suffix `Datas\ExternalExplorer`.
    ''' </summary>
    Public Shared Function GetExplorerDefaultDatasPath(Optional ByVal UserDatas As Boolean = False) As String
        Dim DatasPath As String = String.Empty
        If UserDatas Then
            DatasPath = Path.Combine(FileFolderAppUtils.GetApplicationDataPath, "Datas\ExternalExplorer")
        Else
            DatasPath = Path.Combine(FileFolderAppUtils.GetCommonApplicationDataPath, "Datas\ExternalExplorer")
        End If
        Return DatasPath
    End Function

    Private Function ExistXmlDatas(ByVal DataPath As String) As Boolean
        ' The non-short-circuit `Or` checks both files; either one present makes the result True.
        Return (File.Exists(Path.Combine(DataPath, Application.DefaultXmlDataFamilyPathsFile))) Or (File.Exists(Path.Combine(DataPath, Application.DefaultXmlDatasClassificationFile)))
    End Function

    ''' <summary>
    ''' `Canceled` is only ever set to True here, so callers must initialize it to False.
    ''' `ShowDialog` returns a nullable Boolean, and both False and Nothing count as cancel.
    ''' </summary>
    Private Function OpenFile(ByRef Canceled As Boolean, ByVal InitialDirectory As String) As String
        Dim FileName As String = String.Empty

        Dim OpenFileDialog As New Microsoft.Win32.OpenFileDialog
        With OpenFileDialog
            .Multiselect = False
            .Filter = "Exl files (*.exl)|*.exl|All files (*.*)|*.*"
            .InitialDirectory = InitialDirectory
            .CheckFileExists = True
            .AddExtension = True
            If .ShowDialog() Then
                FileName = .FileName
            Else
                Canceled = True
            End If
        End With
        Return FileName
    End Function

    ''' <summary>
    ''' Enabled only when a document is open and it is a project rather than a family being edited.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

End Class
