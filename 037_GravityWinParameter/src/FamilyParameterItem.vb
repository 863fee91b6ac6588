''' <summary>
''' Holds one family parameter as a plain mutable record of name, group, type, instance flag, line
''' number, value and override flag. Setters store whatever they receive without any check, so Name
''' and Value stay Nothing until set, Line starts at 0, and both flags start False. Group and Type
''' start with identifier strings that have spaces around the colon and a 1.0.0 suffix. Their text
''' differs from the ParameterConstants values, so a string comparison between the two will not
''' match.
''' </summary>
Public Class FamilyParameterItem

    Private m_Name As String
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Private m_Group As String = "autodesk.revit.group : Text-1.0.0"
    Public Property Group() As String
        Get
            Return m_Group
        End Get
        Set(ByVal Value As String)
            m_Group = Value
        End Set
    End Property

    Private m_Type As String = "autodesk.spec : spec.string-1.0.0"
    Public Property Type() As String
        Get
            Return m_Type
        End Get
        Set(ByVal Value As String)
            m_Type = Value
        End Set
    End Property

    Private m_IsInstance As Boolean
    Public Property IsInstance() As Boolean
        Get
            Return m_IsInstance
        End Get
        Set(ByVal Value As Boolean)
            m_IsInstance = Value
        End Set
    End Property

    Private m_Line As Integer
    Public Property Line() As Integer
        Get
            Return m_Line
        End Get
        Set(ByVal Value As Integer)
            m_Line = Value
        End Set
    End Property

    Private m_Value As String
    Public Property Value() As String
        Get
            Return m_Value
        End Get
        Set(ByVal Value As String)
            m_Value = Value
        End Set
    End Property

    Private m_Override As Boolean
    Public Property [Override]() As Boolean
        Get
            Return m_Override
        End Get
        Set(ByVal Value As Boolean)
            m_Override = Value
        End Set
    End Property


End Class
