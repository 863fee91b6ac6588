' Holds the data for one union entry shown in the selection list: family name, name, description,
' numeric id and image. Each property simply reads or writes a private field with no change
' notification, so editing an item after it is displayed does not refresh bound controls. Unset
' strings and Image stay Nothing and IdValue stays 0.
Imports System.Windows.Media.Imaging
Imports System

Namespace Gravity.WPF
Public Class UnionItem
    Public Sub New()

    End Sub
    Public Property FamilyName As String
        Get
            Return m_FamilyName
        End Get
        Set(value As String)
            m_FamilyName = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return m_Name
        End Get
        Set(value As String)
            m_Name = value
        End Set
    End Property
    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(value As String)
            m_Description = value
        End Set
    End Property
    ''' <summary>
    ''' None of the items built in these files set it, so it stays 0 there.
    ''' </summary>
    Public Property IdValue As Long
        Get
            Return m_IdValue
        End Get
        Set(value As Long)
            m_IdValue = value
        End Set
    End Property
    ''' <summary>
    ''' Typed as BitmapImage, which is why ListUnion converts its resource image with ToBitmapImage
    ''' before assigning it.
    ''' </summary>
    Public Property Image As BitmapImage
        Get
            Return m_Image
        End Get
        Set(value As BitmapImage)
            m_Image = value
        End Set
    End Property
    Private m_FamilyName As String
    Private m_Name As String
    Private m_Description As String
    Private m_IdValue As Long
    Private m_Image As BitmapImage
End Class
End Namespace 'Gravity.WPF
