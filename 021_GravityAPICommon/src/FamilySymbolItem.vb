' Holds the data for one family type, which CsListOfFamilySymbole fills in and searches: the ids
' of the family and of the type, both names, a preview bitmap, and the model and description
' strings.
Imports Autodesk.Revit.DB

Public Class FamilySymbolItem

    ''' <summary>
    ''' This is the owning family's id; m_IdFamilySymbol is the type's own id, which the lookups
    ''' return.
    ''' </summary>
    Dim m_IdFamily As ElementId
    Dim m_IdFamilySymbol As ElementId
    Dim m_FamilyName As String
    Dim m_FamilySymbolName As String
    Dim m_Image As System.Drawing.Bitmap
    Dim m_Model As String
    Dim m_Description As String

    ''' <summary>
    ''' Leaves every field Nothing, including both ids.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only the two ids are set here; names, image, model and description are assigned afterwards
    ''' through the properties.
    ''' </summary>
    Public Sub New(ByVal IdFamily As ElementId, ByVal IdFamilySymbol As ElementId)
        Me.m_IdFamily = IdFamily
        Me.m_IdFamilySymbol = IdFamilySymbol

    End Sub

    Public Property IdFamily As ElementId
        Get
            Return Me.m_IdFamily
        End Get
        Set(ByVal value As ElementId)
            Me.m_IdFamily = value
        End Set
    End Property

    Public Property IdFamilySymbol As ElementId
        Get
            Return Me.m_IdFamilySymbol
        End Get
        Set(ByVal value As ElementId)
            Me.m_IdFamilySymbol = value
        End Set
    End Property

    Public Property FamilyName As String
        Get
            Return Me.m_FamilyName
        End Get
        Set(ByVal value As String)
            Me.m_FamilyName = value
        End Set
    End Property

    Public Property FamilySymbolName As String
        Get
            Return Me.m_FamilySymbolName
        End Get
        Set(ByVal value As String)
            Me.m_FamilySymbolName = value
        End Set
    End Property

    Public Property Image As System.Drawing.Bitmap
        Get
            Return Me.m_Image
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            Me.m_Image = value
        End Set
    End Property

    Public Property Model As String
        Get
            Return Me.m_Model
        End Get
        Set(ByVal value As String)
            Me.m_Model = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return Me.m_Description
        End Get
        Set(ByVal value As String)
            Me.m_Description = value
        End Set
    End Property


End Class
