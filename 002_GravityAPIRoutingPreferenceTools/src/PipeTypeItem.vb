' Pipe counterpart of the duct type wrapper. The PipeType constructor fills PipeTypeName and Key
' with the type's name and Id with its element id value, and leaves Image unset. Identity rests on
' Key alone, compared with = under Option Compare Text, so case differences are ignored.
' GetHashCode ignores case, kana type and width, so keys that differ only in those ways share a
' hash.
Option Compare Text
Imports System.Drawing
Imports System.Globalization
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Gravity.WIN.Common
Public Class PipeTypeItem
    Implements IEquatable(Of PipeTypeItem)

    Private m_Id As Long
    Private m_Key As String
    Private m_PipeTypeName As String
    Private m_Image As System.Drawing.Image
    Private m_PipeType As Autodesk.Revit.DB.Plumbing.PipeType

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A Nothing argument is stored in m_PipeType and then fails at the first .Name access.
    ''' </summary>
    Public Sub New(PipeType As Autodesk.Revit.DB.Plumbing.PipeType)
        m_PipeType = PipeType
        m_PipeTypeName = PipeType.Name
        ' Key is a copy of the name taken once, so later edits to PipeTypeName leave Key and
        ' equality unchanged.
        m_Key = PipeType.Name
        m_Id = PipeType.Id.Value
    End Sub

#Region "==Properties=="
    ''' <summary>
    ''' Clé pour enregistrer les règles de préférence de routage. 
    ''' Selon les besoins de l’entreprise, vous pouvez avoir un ou plusieurs types de tuyaux.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Key() As String
        Get
            Return m_Key
        End Get
        Set(ByVal value As String)
            m_Key = value
        End Set
    End Property

    Public Property PipeTypeName() As String
        Get
            Return m_PipeTypeName
        End Get
        Set(ByVal value As String)
            m_PipeTypeName = value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As Image)
            m_Image = value
        End Set
    End Property


    Public Property PipeType() As Autodesk.Revit.DB.Plumbing.PipeType
        Get
            Return m_PipeType
        End Get
        Set(ByVal value As Autodesk.Revit.DB.Plumbing.PipeType)
            m_PipeType = value
        End Set
    End Property

    Public Property Id() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal value As Long)
            m_Id = value
        End Set
    End Property

#End Region

#Region "==Methods=="

    ''' <summary>
    ''' Protected, so outside callers reach it through IEquatable(Of PipeTypeItem) or through the
    ''' public Object overload, which forwards here.
    ''' </summary>
    Protected Overloads Function Equals(eqItem As PipeTypeItem) As Boolean Implements IEquatable(Of PipeTypeItem).Equals
        If eqItem Is Nothing Then
            Return False
        Else
            Return m_Key = eqItem.Key
        End If
    End Function
    Public Overloads Overrides Function Equals(eqItem As Object) As Boolean
        If (eqItem Is Nothing) Then
            Return False
        End If
        Dim other As PipeTypeItem = TryCast(eqItem, PipeTypeItem)
        If Not other Is Nothing Then
            Return Equals(other)
        Else
            Return False
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Rejects a null Key, so items built with the parameterless constructor need Key set
        ' before they go into hash-based collections.
        Return CultureInfo.CurrentCulture.CompareInfo.GetHashCode(m_Key, CompareOptions.IgnoreCase Or CompareOptions.IgnoreKanaType Or CompareOptions.IgnoreWidth)
    End Function
#End Region
End Class
