' Edits the XmlDocument held by an XmlDataProvider, creating and updating NodeFamilyPath elements
' in the same layout that DatasTools reads and writes. Creation splits a full path with
' DatasTools.GetPartsElements and appends the new element to the document's second child node. The
' provider must be supplied through the constructor before either NewNodeFamilyPath overload is
' called.
Option Compare Text
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Xml
Imports System.Windows.Data

Public Class XmlElementWrapper

    Public Sub New()
    End Sub

    Public Sub New(ByVal ListItems As XmlDataProvider)
        _ListItems = ListItems
    End Sub

    Private _ListItems As XmlDataProvider

    Public Property FamilyFullPath As String

    ''' <summary>
    ''' Asks the user for a folder first; on cancel nothing is added and Nothing is returned.
    ''' </summary>
    Public Function NewNodeFamilyPath(ByVal Id As String) As Xml.XmlElement

        Dim NodeFamilyPath As XmlElement = Nothing
        Dim Canceled As Boolean

        Dim FamilyFullPath As String = DatasTools.FindPath(Canceled)
        If Canceled = False Then
            NodeFamilyPath = NewNodeFamilyPath(Id, FamilyFullPath)
            _ListItems.Document.ChildNodes(1).AppendChild(NodeFamilyPath)
        End If

        Return NodeFamilyPath

    End Function

    Public Function NewNodeFamilyPath(ByVal Id As String, Optional FamilyFullPath As String = "") As Xml.XmlElement

        ' A blank argument keeps the earlier FamilyFullPath property value, so the property can be
        ' set ahead of the call.
        If FamilyFullPath <> String.Empty Then _FamilyFullPath = FamilyFullPath

        Dim Items As List(Of String) = DatasTools.GetPartsElements(_FamilyFullPath)
        Dim NodeFamilyPath As XmlElement = _ListItems.Document.CreateElement("NodeFamilyPath")
        NodeFamilyPath.SetAttribute("Id", Id)

        With NodeFamilyPath

            .AppendChild(_ListItems.Document.CreateElement("FamilyBasePath")).InnerText = Items(0)
            .AppendChild(_ListItems.Document.CreateElement("FamilyVersion")).InnerText = Items(1)
            .AppendChild(_ListItems.Document.CreateElement("FamilyFolder")).InnerText = Items(2)
            .AppendChild(_ListItems.Document.CreateElement("FamilyFullPath")).InnerText = _FamilyFullPath

        End With

        _ListItems.Document.ChildNodes(1).AppendChild(NodeFamilyPath)

        Return NodeFamilyPath

    End Function

    ''' <summary>
    ''' Children are addressed by position 0 to 3, so the node must hold base, version, folder and
    ''' full path in that order.
    ''' </summary>
    Public Sub UpdateNodeFamilyPath(ByRef NodeFamilyPath As XmlElement, ByVal FamilyFullPath As String)

        Dim Items As List(Of String) = DatasTools.GetPartsElements(FamilyFullPath)

        NodeFamilyPath.ChildNodes(0).InnerText = Items(0)
        NodeFamilyPath.ChildNodes(1).InnerText = Items(1)
        NodeFamilyPath.ChildNodes(2).InnerText = Items(2)
        NodeFamilyPath.ChildNodes(3).InnerText = FamilyFullPath

    End Sub

End Class
