' Reads and writes a small XML store of family folder paths. Each entry is a NodeFamilyPath
' element with an Id attribute and four child elements: base path, version, folder and full path.
' Loading resolves a file under the common or per-user application data folder, then GetXmlDatas
' turns each entry into a PathItem numbered in document order, or yields three placeholder items
' when the file is absent. Saving writes the same layout back, first recomputing the three parts
' from each item's full path through GetPartsElements, so the split pieces always agree with the
' full path. Option Compare Text makes the = comparisons of Ids and file names case-insensitive.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off

Imports System.IO
Imports System.Collections.ObjectModel
Imports System.Xml
Imports System.Xml.Linq
Imports System.Windows

Public Class DatasTools

    ''' <summary>
    ''' Builds the full path under the machine-wide application data folder, and an empty name falls
    ''' back to the default store file name.
    ''' </summary>
    Shared Function GetDefaultXmlFullFileName(ByVal XmlFileName As String) As String

        If XmlFileName = String.Empty Then XmlFileName = "DataFamilyPaths.xml"
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity\Common Datas\ExternalExplorer\TreeDatas", XmlFileName)

    End Function

    Shared Function LoadXmlDatas(ByVal XmlFullFileName As String, DesignTime As Boolean) As ObservableCollection(Of PathItem)

        Return GetXmlDatas(XmlFullFileName, DesignTime)

    End Function

    ''' <summary>
    ''' This per-user variant uses the add-in version as a folder segment. Empty values are replaced
    ''' by the defaults below, so both arguments may be blank.
    ''' </summary>
    Shared Function LoadXmlDatas(ByVal AddinVersion As String, ByVal XmlFileName As String, DesignTime As Boolean) As ObservableCollection(Of PathItem)

        If XmlFileName = String.Empty Then XmlFileName = "DataFamilyPaths.xml"
        If AddinVersion = String.Empty Then AddinVersion = "2023"

        Dim XmlFullFileName As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Gravity\" & AddinVersion & "\Datas\ExternalExplorer", XmlFileName)
        Return GetXmlDatas(XmlFullFileName, DesignTime)

    End Function

#Region "Functions Files"

    ''' <summary>
    ''' Never returns Nothing: an existing file gives one item per entry, and a missing one gives
    ''' three placeholders. DesignTime suppresses the message box, so a designer can render without
    ''' a dialog.
    ''' </summary>
    Private Shared Function GetXmlDatas(ByVal XmlFullFileName As String, DesignTime As Boolean) As ObservableCollection(Of PathItem)

        Dim Datas As New ObservableCollection(Of PathItem)
        Dim Index As Integer = 0

        If File.Exists(XmlFullFileName) Then

            Dim doc As XDocument = XDocument.Load(XmlFullFileName)
            Dim xdocDatas As XElement = Nothing

            ' XDocument does not expose the XML declaration as a node, so a file written by
            ' SaveXmlDatas starts with its comment and the root element is the node right after
            ' it.
            Dim FirstNode As XNode = doc.FirstNode
            If FirstNode.NodeType = XmlNodeType.Comment Then
                xdocDatas = DirectCast(FirstNode.NextNode, XElement)
            Else
                xdocDatas = DirectCast(doc.FirstNode, XElement)
            End If

            For Each ElementFamilyPath As XElement In xdocDatas.Elements("NodeFamilyPath")
                Dim FirstChildeNode As XElement = DirectCast(ElementFamilyPath.FirstNode, XElement)
                ' The Id is taken from the first attribute by position, which is the only
                ' attribute SaveXmlDatas writes.
                Dim Id As String = ElementFamilyPath.FirstAttribute.Value
                Dim FamilyPath As String = ElementFamilyPath.Element("FamilyBasePath").Value
                Datas.Add(New PathItem(Index, Id, ElementFamilyPath.Element("FamilyBasePath").Value, ElementFamilyPath.Element("FamilyVersion").Value, ElementFamilyPath.Element("FamilyFolder").Value, ElementFamilyPath.Element("FamilyFullPath").Value))
                Index += 1
            Next

        Else

            If Not DesignTime Then
                ShowMessageError("Ne trouve pas le Fichier : " & XmlFullFileName, "Erreur  Datas")
            End If

            ' The placeholder path "C:\" holds no version segment, so GetPartsElements leaves
            ' base, version and folder empty, and every placeholder gets index 0.
            Datas.Add(NewPathItem("a34ff821-54da-4e46-a5fc-059d621bffca", "C:\"))
            Datas.Add(NewPathItem("9f328629-a4e3-42e5-82a5-2b9a3554aa39", "C:\"))
            Datas.Add(NewPathItem("3a5adb3c-1811-42ac-b78d-30add8edadb8", "C:\"))

        End If

        Return Datas

    End Function

    ''' <summary>
    ''' XmlFileName is used as a full path here. Returns True only after the document has been
    ''' closed; any exception during writing shows a message and leaves the result False.
    ''' </summary>
    Shared Function SaveXmlDatas(ByVal XmlFileName As String, ItemsCollection As ObservableCollection(Of PathItem)) As Boolean

        Dim Ok As Boolean

        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Indent = True

        Dim xmlWrt As XmlWriter = XmlWriter.Create(XmlFileName, settings)

        Try

            With xmlWrt

                .WriteStartDocument()
                .WriteComment("XML FamilyPaths Database For External Families Explorer")
                .WriteStartElement("Datas")
                For Each NodeType As PathItem In ItemsCollection
                    CreateFamilyPathNode(xmlWrt, NodeType)
                Next
                .WriteEndElement()

                .WriteEndDocument()
                .Close()

                Ok = True

            End With

        Catch ex As Exception
            ShowMessageError("Une erreur c'est produite lors de la sauvegarde des Datas !." & vbCrLf & ex.Message, "Sauvegarde les Datas")

        Finally
            xmlWrt.Dispose()

        End Try

        Return Ok

    End Function

    ''' <summary>
    ''' Child elements are written in a fixed order (base, version, folder, full path), and
    ''' XmlElementWrapper.UpdateNodeFamilyPath addresses them by that position.
    ''' </summary>
    Private Shared Sub CreateFamilyPathNode(ByRef XmlWrite As XmlWriter, Item As PathItem, Optional FormatItem As Boolean = True)

        ' Re-splits the full path so the stored parts come from FamilyFullPath rather than from
        ' the item's current part values.
        Dim sItem As PathItem = GetFormatedPathItem(Item, Item.FamilyFullPath)

        With XmlWrite

            .WriteStartElement("NodeFamilyPath")
            .WriteAttributeString("Id", sItem.Id)

            .WriteStartElement("FamilyBasePath")
            .WriteString(sItem.FamilyBasePath)
            .WriteEndElement()

            .WriteStartElement("FamilyVersion")
            .WriteString(sItem.FamilyVersion)
            .WriteEndElement()

            .WriteStartElement("FamilyFolder")
            .WriteString(sItem.FamilyFolder)
            .WriteEndElement()

            .WriteStartElement("FamilyFullPath")
            .WriteString(sItem.FamilyFullPath)
            .WriteEndElement()

            .WriteEndElement()

        End With

    End Sub

    ''' <summary>
    ''' Matches NodeFamilyPath elements under any descendant. With Option Compare Text the Id test
    ''' ignores case, so "ABC" and "abc" match.
    ''' </summary>
    Shared Function GetElementById(ByVal Document As XDocument, Id As String) As List(Of XElement)

        'Note: If Document is Nothing a ArgumentNullException is thrown

        Dim ElementsById As List(Of XElement) _
            = Document.Descendants().Elements("NodeFamilyPath") _
                .Where(Function(T As XElement)
                           Return (T.Attribute("Id").Value = Id)
                       End Function).ToList

        Return ElementsById

    End Function

    Shared Function ExistIdAttribut(ByVal Document As XDocument, Id As String) As Boolean

        'Note: If Document is Nothing a ArgumentNullException is thrown

        Dim Exist As Boolean

        ' Uses the same case-insensitive Id match as GetElementById, but only answers whether any
        ' entry carries that Id.
        Dim ElementsByName As List(Of XAttribute) = Document.Descendants("NodeFamilyPath").Attributes("Id").ToList()

        Exist = ElementsByName.Exists(Function(x) x.Value = Id)

        Return Exist

    End Function

#End Region

#Region "Fonctions String Paths"

    ''' <summary>
    ''' Splits a full path around the first year folder from 2018 to 2030, checked in ascending year
    ''' order, so a path holding both "\2019\" and "\2025\" splits at 2019 wherever each sits.
    ''' Example: "D:\Lib\2021\Doors" finds "\2021\" at 6, giving "D:\Lib", "2021" and "Doors",
    ''' because start 6 plus 6 skips the six-character marker. An empty path, or one with no year
    ''' folder, returns three empty strings.
    ''' </summary>
    Shared Function GetPartsElements(ByVal FamilyFullPath As String) As List(Of String)

        Dim Items As New List(Of String)({"", "", ""})

        If FamilyFullPath <> String.Empty Then

            Dim result As Integer
            For Version As Integer = 2018 To 2030
                Dim Search As String = "\" & Version.ToString & "\"
                result = FamilyFullPath.IndexOf(Search)
                If result <> -1 Then
                    Items(0) = FamilyFullPath.Substring(0, result)
                    Items(1) = Version.ToString
                    Items(2) = FamilyFullPath.Substring(result + 6)
                    Exit For
                End If
            Next

        End If

        Return Items
    End Function

    ''' <summary>
    ''' Overwrites the three parts and the full path on the item passed in, and returns that same
    ''' item.
    ''' </summary>
    Shared Function GetFormatedPathItem(sPathItem As PathItem, sPath As String) As PathItem

        '___________________________________________________________
        'To get a new formatted PathItem From its FamilyFullPath

        Dim Items As List(Of String) = GetPartsElements(sPath)
        sPathItem.FamilyBasePath = Items(0) : sPathItem.FamilyVersion = Items(1) : sPathItem.FamilyFolder = Items(2)
        sPathItem.FamilyFullPath = sPath
        Return sPathItem

    End Function

    ''' <summary>
    ''' New items always get index 0, whatever their position in a collection.
    ''' </summary>
    Shared Function NewPathItem(Id As String, sPath As String) As PathItem

        Dim Items As List(Of String) = GetPartsElements(sPath)
        Return New PathItem(0, Id, Items(0), Items(1), Items(2), sPath)

    End Function

#End Region

#Region "Fonctions Others"

    ''' <summary>
    ''' Canceled reports whether the dialog was dismissed, and in that case InputPath is returned
    ''' unchanged.
    ''' </summary>
    Shared Function FindPath(ByRef Canceled As Boolean, Optional InputPath As String = "C:\") As String

        'InputPath doit se terminer par une "\"

        Dim ReturnPath As String = InputPath

        Dim dlg As New FolderPicker
        With dlg

            .Title = "Sélectionner un dossier contenant des Familles Revit..."
            .ForceFileSystem = False
            .InputPath = InputPath

            Dim result As Boolean = .ShowDialog(Nothing, False)
            If result Then
                Dim FolderName As String = dlg.ResultName
                ReturnPath = dlg.ResultPath
            End If

            Canceled = Not result

        End With

        Return ReturnPath

    End Function

    ''' <summary>
    ''' Shows a modal error box with a single OK button and returns the button clicked.
    ''' </summary>
    Private Shared Function ShowMessageError(Message As String, Caption As String) As MessageBoxResult

        Return MessageBox.Show(Message, Caption, MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK, MessageBoxOptions.None)

    End Function

#End Region

End Class
