' Loads and saves the file-cleaner filter list as XML under the common application data folder,
' and falls back to built-in Autocad and Revit filters when the file is missing. LoadXmlDatas
' reads the file through GetXmlDatas. SaveXmlDatas writes the same shape through
' CreateFilterPathNode, so the writer and the reader must agree on element names: a Datas root
' holding NodeFilter elements, each with FilterContent and ExcludeFileContent children. Option
' Compare Text makes the string "=" comparisons in the Id lookups case-insensitive. FindPath and
' ShowMessageError wrap the folder picker and the error message box.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows
Imports System.Xml

Imports Gravity.WPF.FilesCleaner.FilesFolders
Imports System.Windows.Controls
Imports System.Xml.Linq

Namespace Gravity.WPF.FilesCleaner
''' <summary>
''' SELRILIN\FILECLEANER\Datas
''' </summary>
Public Class DatasTools
    ''' <summary>
    ''' Relative folder; GetDefaultXmlFullFileName places it under the common application data
    ''' folder.
    ''' </summary>
    Public Const DATAPATH As String = "SELRILIN\FILECLEANER\Datas"

#Region "Methods Xml Datas Load/Save"
    ''' <summary>
    ''' Get the Default DataFilters.xml full file name
    ''' </summary>
    ''' <param name="XmlFileName"></param>
    ''' <returns></returns>
    Public Shared Function GetDefaultXmlFullFileName(Optional ByVal XmlFileName As String = "DataFilter.xml") As String
        ' With the default name, this gives the common application data folder followed by
        ' SELRILIN\FILECLEANER\Datas\DataFilter.xml.
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), _
                                     DatasTools.DATAPATH, _
                                     XmlFileName)
    End Function

    ''' <summary>
    ''' Charge les datas
    ''' </summary>
    ''' <param name="XmlFullFileName"></param>
    ''' <returns></returns>
    Public Shared Function LoadXmlDatas(ByVal XmlFullFileName As String, DesignTime As Boolean) As ObservableCollection(Of FilterItem)
        Return GetXmlDatas(XmlFullFileName, DesignTime)
    End Function

    ''' <summary>
    ''' Each NodeFilter element under the root becomes one FilterItem, in document order; a missing
    ''' file gives the two built-in filters instead.
    ''' </summary>
    Private Shared Function GetXmlDatas(ByVal XmlFullFileName As String, DesignTime As Boolean) As ObservableCollection(Of FilterItem)
        Dim attrName As String, FilterContent As String(), ExcludeFileContent As String()
        Dim strfilter As String
        Dim strExcludeFile As String

        Dim ItemsCollect As ObservableCollection(Of FilterItem) = New ObservableCollection(Of FilterItem)
        Dim NodeCount As Integer = 0
        If File.Exists(XmlFullFileName) Then
            Dim Doc As System.Xml.Linq.XDocument = System.Xml.Linq.XDocument.Load(XmlFullFileName)
            Dim XElem As XElement = Nothing
            Dim FirstNode As XNode = Doc.FirstNode
            ' Only one leading comment is skipped, matching what SaveXmlDatas writes; the XML
            ' declaration is not a node here, so the next node is the Datas root.
            If (FirstNode.NodeType = XmlNodeType.Comment) Then
                XElem = FirstNode.NextNode
            Else
                XElem = Doc.FirstNode
            End If
            ' Stripping tabs and line breaks lets hand-indented element text still parse.
            Dim TrimChars = {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}

            For Each MyElem As XElement In XElem.Elements("NodeFilter")
                Dim XFirstNode As XElement = MyElem.FirstNode
                ' The name is taken from the first attribute whatever it is called, while
                ' SaveXmlDatas writes it as Id.
                attrName = MyElem.FirstAttribute.Value.Trim
                strfilter = MyElem.Element("FilterContent").Value.Trim(TrimChars)
                strExcludeFile = MyElem.Element("ExcludeFileContent").Value.Trim(TrimChars)
                ' An empty text keeps an empty array, because "".Split(","c) would give {""}, a
                ' single empty pattern.
                FilterContent = {}
                If strfilter.Length > 0 Then
                    FilterContent = strfilter.Split(","c)
                End If
                ExcludeFileContent = {}
                If strExcludeFile.Length > 0 Then
                    ' Each exclude entry is trimmed on its own, so "a.txt , b.txt" gives "a.txt"
                    ' and "b.txt".
                    ExcludeFileContent = strExcludeFile.Split(","c)
                    For j As Integer = 0 To ExcludeFileContent.Length - 1
                        ExcludeFileContent(j) = ExcludeFileContent(j).Trim(TrimChars)
                    Next
                End If
                ItemsCollect.Add(New FilterItem(attrName, FilterContent, ExcludeFileContent))
                NodeCount += 1
            Next
        Else
            ' At design time no dialog is shown, but the built-in defaults are still returned, so
            ' designers get sample data.
            If Not DesignTime Then
                ShowMessageError("Ne trouve pas le Fichier : " & XmlFullFileName, "Erreur  Datas")
            End If

            ' Built-in filters have no exclusions.
            Dim StrFilterAutocad = {"dwg 16x16.bmp", "acad.err", "plot.log", _
                                  "*.dwl", "*.dwl2", "*.ac$", "*.sv$", "*.tmp", "*.bak"}
            Dim StrFilterRevit = {"*.rfa", "*.00*.rvt", "*.00*.rfa", "*.00*.rte"}
            ItemsCollect.Add(New FilterItem("Autocad", StrFilterAutocad, {}))
            ItemsCollect.Add(New FilterItem("Revit", StrFilterRevit, {}))
        End If

        Return ItemsCollect
    End Function

    ''' <summary>
    ''' Returns True only after the whole document was written and closed; any exception while
    ''' writing is shown to the user and yields False.
    ''' </summary>
    Public Shared Function SaveXmlDatas(ByVal XmlFileName As String,
                              ByVal ItemsCollection As ObservableCollection(Of FilterItem)) As Boolean
        Dim IsSaved As Boolean
        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Indent = True
        ' Create runs outside the Try, so a path that cannot be opened throws to the caller
        ' instead of showing the message.
        Dim xmlWrite As XmlWriter = XmlWriter.Create(XmlFileName, settings)
        Try
            With xmlWrite
                .WriteStartDocument()
                .WriteComment("XML Filters For Files Cleaner")
                .WriteStartElement("Datas")

                For Each Item As FilterItem In ItemsCollection
                    CreateFilterPathNode(xmlWrite, Item)
                Next
                .WriteEndElement()
                .WriteEndDocument()
                .Close()
                IsSaved = True
            End With
        Catch ex As Exception
            ShowMessageError("Une erreur c'est produite lors de la sauvegarde des Datas !." & ControlChars.CrLf &
                             ex.Message, "SaveXmlDatas")
        Finally
            ' Runs on both paths, so the file is released even when writing stops partway.
            xmlWrite.Close()
        End Try

        Return IsSaved
    End Function


    ''' <summary>
    ''' Writes the exact shape GetXmlDatas reads back; the attribute is named Id, which
    ''' GetElementById and ExistIdAttribut search, and the two texts are split on commas when
    ''' reloaded.
    ''' </summary>
    Private Shared Sub CreateFilterPathNode(ByRef XmlWrite As XmlWriter, ByVal Item As FilterItem)
        With XmlWrite
            .WriteStartElement("NodeFilter")
            .WriteAttributeString("Id", Item.FilterName)
            .WriteStartElement("FilterContent")
            .WriteString(Item.FilterContent)
            .WriteEndElement()
            .WriteStartElement("ExcludeFileContent")
            .WriteString(Item.ExcludeFileContent)
            .WriteEndElement()
            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Returns every NodeFilter whose Id matches, ignoring case; a NodeFilter with no Id attribute
    ''' makes .Value throw.
    ''' </summary>
    Public Shared Function GetElementById(Document As XDocument, Id As String) As List(Of XElement)
        Dim Query = From T In Document.Descendants().Elements("NodeFilter")
                    Where (T.Attribute("Id").Value = Id)
                    Select T
        Return Query.ToList
    End Function

    ''' <summary>
    ''' NodeFilter elements without an Id contribute no attribute, so they are skipped rather than
    ''' throwing; matching ignores case.
    ''' </summary>
    Public Shared Function ExistIdAttribut(Document As XDocument, Id As String) As Boolean
        Dim Query = From T In Document.Descendants("NodeFilter").Attributes("Id")
        Return Query.ToList.Exists(Function(x) (x.Value = Id))
    End Function

#End Region

    ''' <summary>
    ''' Returns the picked folder and sets Canceled to False; on cancel it returns InputPath
    ''' unchanged and sets Canceled to True.
    ''' </summary>
    Public Shared Function FindPath(ByRef Canceled As Boolean,
                                    Optional ByVal InputPath As String = "C:\") As String
        Dim outPath As String = InputPath
        ' Prompt user to select data directory.  
        Dim dialog As New FolderPicker() With {
            .Title = "Sélectionner un dossier contenant des Familles Revit...",
            .ForceFileSystem = False,
            .InputPath = InputPath
        }

        If dialog.ShowDialog(Nothing, False) = True Then
            Dim folderName As String = dialog.ResultName
            outPath = dialog.ResultPath
            Canceled = False
        Else
            Canceled = True
        End If
        dialog = Nothing
        Return outPath
    End Function

#Region "Private Methods"
    ''' <summary>
    ''' Shows an OK-only error box with OK as the default result.
    ''' </summary>
    Private Shared Function ShowMessageError(ByVal Message As String, ByVal Caption As String) As MessageBoxResult
        Dim Button As MessageBoxButton = MessageBoxButton.OK
        Dim Icon As MessageBoxImage = MessageBoxImage.Error
        Dim DefaultResult As MessageBoxResult = MessageBoxResult.OK
        Dim Options As MessageBoxOptions = MessageBoxOptions.None
        Return MessageBox.Show(Message, Caption, Button, Icon, DefaultResult, Options)
    End Function

#End Region

End Class
End Namespace
