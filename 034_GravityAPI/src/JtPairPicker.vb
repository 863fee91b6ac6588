' Two generic helpers typed by an Element subclass: a holder for a UI document, its document and a
' read-only Selected list, and a selection filter for interactive picking that admits only
' elements of type T while accepting every reference.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports System.Collections
Imports System.Collections.Generic
Imports System.Windows.Forms.Application

Friend Class JtPairPicker(Of T As Element)
    Private m_uidoc As UIDocument
    Private m_doc As Document
    Private m_Selected As List(Of T)

    Public Sub New(ByVal uidoc As UIDocument)
        m_uidoc = uidoc
        m_doc = m_uidoc.Document
    End Sub

    Public ReadOnly Property Selected As IList(Of T)
        Get
            Return m_Selected
        End Get
    End Property
End Class

Friend Class CsElementsOfClassSelectionFilter(Of T As Element)
    Implements ISelectionFilter

    Public Function AllowElement(ByVal e As Element) As Boolean Implements ISelectionFilter.AllowElement
        ' TypeOf ... Is T also matches subclasses, so with T set to FamilyInstance every family
        ' instance passes.
        Return TypeOf e Is T
    End Function

    Public Function AllowReference(ByVal r As Reference, ByVal p As XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class
