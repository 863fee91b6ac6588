' Holds one duct type entry as plain settable properties: an Id, a display name, an image and four
' descriptive strings, with no logic linking them.
Imports System.Windows.Media

Namespace Gravity.WPF

''' <summary>
''' No setter raises change notification, so a view bound to an instance shows the values present
''' when the binding reads them.
''' </summary>
Public Class DuctIdTypeItem

    ''' <summary>
    ''' Id starts at 0 until it is set; the properties with backing fields behave the same as the
    ''' auto-properties.
    ''' </summary>
    Private m_Id As Long
    Public Property DuctTypeName As String

    Public Property Image As ImageSource

    Public Property Id As Long
        Get
            Return m_Id

        End Get
        Set(ByVal Value As Long)
            m_Id = Value

        End Set
    End Property

    Private m_Description As String

    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property


    Private m_Fabricant As String

    Public Property Fabricant As String
        Get
            Return m_Fabricant
        End Get
        Set(ByVal value As String)
            m_Fabricant = value
        End Set
    End Property


    Private m_Model As String

    Public Property Model As String
        Get
            Return m_Model
        End Get
        Set(ByVal value As String)
            m_Model = value
        End Set
    End Property


    Private m_Filter As String

    Public Property Filter As String
        Get
            Return m_Filter
        End Get
        Set(ByVal value As String)
            m_Filter = value
        End Set
    End Property

End Class
End Namespace
