' Holds one elbow type entry as plain settable properties: two separate ids, an integer type code,
' a rule index, a display name, an image and descriptive strings. Nothing here checks the values
' or ties them together.
Imports System.Windows.Media

Namespace Gravity.WPF
''' <summary>
''' No setter raises change notification, so a view bound to an instance shows the values read when
''' the binding resolves.
''' </summary>
Public Class ElbowIdTypeItem

    ''' <summary>
    ''' IdPipe and IdElbow are independent fields, and both start at 0 until they are set.
    ''' </summary>
    Private m_IdPipe As Long
    Private m_IdElbow As Long
    Public Property ElbowTypeName As String
    Public Property TypeElbow As Integer
    Public Property Image As ImageSource

    Public Property IdPipe As Long
        Get
            Return m_IdPipe

        End Get
        Set(ByVal Value As Long)
            m_IdPipe = Value

        End Set
    End Property

    Public Property IdElbow As Long
        Get
            Return m_IdElbow

        End Get
        Set(ByVal Value As Long)
            m_IdElbow = Value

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


    ''' <summary>
    ''' IndexRule is a plain integer with no range check here, and it starts at 0.
    ''' </summary>
    Private m_IndexRule As Integer

    Public Property IndexRule As Integer
        Get
            Return m_IndexRule
        End Get
        Set(ByVal value As Integer)
            m_IndexRule = value
        End Set
    End Property

End Class
End Namespace
