' Wraps a Revit duct type so it can be listed and compared by name. The type constructor copies
' the name into both DuctTypeName and Key and the element id value into Id. Both Equals overloads
' and GetHashCode look only at Key. Option Compare Text makes the = in Equals case-insensitive,
' and the hash ignores case, kana type and width, so items whose keys differ only in those ways
' count as duplicates in dictionaries and Distinct.
Option Compare Text
Imports Autodesk.Revit.DB
Imports Gravity.WIN.Common
''' <summary>
''' DraftingCS DuctTypeItem
''' </summary>
''' <remarks></remarks>

Public Class DuctTypeItem
    Implements IEquatable(Of DuctTypeItem)

    Private m_Id As Long
    Private m_Key As String
    Private m_DuctTypeName As String
    Private m_Image As System.Drawing.Image
    Private m_DuctType As Autodesk.Revit.DB.Mechanical.DuctType

    ''' <summary>
    ''' Leaves every field at Nothing or 0, so Key must be assigned before GetHashCode is called,
    ''' because it hands Key to CompareInfo.GetHashCode, which rejects a null string.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(DuctType As Autodesk.Revit.DB.Mechanical.DuctType)
        m_DuctType = DuctType
        m_DuctTypeName = DuctType.Name
        ' Key starts out equal to the name but is kept separately afterwards, so renaming
        ' DuctTypeName later does not change equality.
        m_Key = DuctType.Name
        m_Id = DuctType.Id.Value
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

    Public Property DuctTypeName() As String
        Get
            Return m_DuctTypeName
        End Get
        Set(ByVal value As String)
            m_DuctTypeName = value
        End Set
    End Property

    Public Property Image() As System.Drawing.Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            m_Image = value
        End Set
    End Property

    Public Property DuctType() As Autodesk.Revit.DB.Mechanical.DuctType
        Get
            Return m_DuctType
        End Get
        Set(ByVal value As Autodesk.Revit.DB.Mechanical.DuctType)
            m_DuctType = value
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
    ''' Reached through IEquatable or from the Object overload below; the Nothing check returns
    ''' False before eqItem.Key would be read.
    ''' </summary>
    Protected Overloads Function Equals(eqItem As DuctTypeItem) As Boolean Implements IEquatable(Of DuctTypeItem).Equals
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
        ' TryCast yields Nothing for any other type, so comparing with anything that is not a
        ' DuctTypeItem gives False.
        Dim other As DuctTypeItem = TryCast(eqItem, DuctTypeItem)
        If Not other Is Nothing Then
            Return Equals(other)
        Else
            Return False
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return System.Globalization.CultureInfo.CurrentCulture.CompareInfo.GetHashCode(m_Key,
            System.Globalization.CompareOptions.IgnoreCase Or System.Globalization.CompareOptions.IgnoreKanaType Or
            System.Globalization.CompareOptions.IgnoreWidth)
    End Function
#End Region
End Class
