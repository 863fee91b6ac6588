' Plain data holder for one tee fitting shown in the tee lists: family name, name, description,
' numeric id and bitmap image. Every property is a simple field wrapper with no validation and no
' change notification, so a binding sees the values present when it reads the item but not later
' edits.
Imports System.Windows.Media

Namespace Gravity.WPF
Public Class TeeItem
#Region "Fields"
    Dim m_FamilyName As String
    Dim m_Name As String
    Dim m_Description As String
    ''' <summary>
    ''' Defaults to 0; neither list constructor in this code assigns it.
    ''' </summary>
    Dim m_IdValue As Long
    Dim m_Image As Windows.Media.Imaging.BitmapImage
#End Region

    Public Sub New()
    End Sub
#Region "Properties"
    Public Property FamilyName As String
        Get
            Return Me.m_FamilyName
        End Get
        Set(ByVal vFamilyName As String)
            Me.m_FamilyName = vFamilyName
        End Set
    End Property
    Public Property Name As String
        Get
            Return Me.m_Name
        End Get
        Set(vName As String)
            Me.m_Name = vName
        End Set
    End Property
    Public Property Description As String
        Get
            Return Me.m_Description
        End Get
        Set(vDescription As String)
            Me.m_Description = vDescription
        End Set
    End Property
    Public Property IdValue As Long
        Get
            Return Me.m_IdValue
        End Get
        Set(vIdValue As Long)
            Me.m_IdValue = vIdValue
        End Set
    End Property
    Public Property Image As Imaging.BitmapImage
        Get
            Return Me.m_Image
        End Get
        Set(value As Imaging.BitmapImage)
            Me.m_Image = value
        End Set
    End Property
#End Region
End Class
End Namespace
