''' <summary>
''' Holds the data for one connector: an Id and Index given at construction, a diameter in feet and
''' in millimeters, connected, selected, primary and secondary flags, and an associated parameter
''' name. Every member is a plain read/write property with no validation and no link between them.
''' </summary>
Public Class ConnectorItems

    ''' <summary>
    ''' Only Id and Index are set here, so the other fields start at 0, False or Nothing until a
    ''' caller assigns them.
    ''' </summary>
    Public Sub New(ByVal Id As Integer, ByVal Index As Integer)
        Me.m_Id = Id
        Me.m_Index = Index
    End Sub

    Private m_Id As Integer
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal value As Integer)
            m_Id = value
        End Set
    End Property

    Private m_Index As Integer
    Public Property Index() As Integer
        Get
            Return m_Index
        End Get
        Set(ByVal value As Integer)
            m_Index = value
        End Set
    End Property

    ''' <summary>
    ''' This value is stored on its own, so setting it does not change DiameterInMilimeter and the
    ''' two can disagree unless both are set.
    ''' </summary>
    Private m_DiameterInFeet As Double
    Public Property DiameterInFeet() As Double
        Get
            Return m_DiameterInFeet
        End Get
        Set(ByVal value As Double)
            m_DiameterInFeet = value
        End Set
    End Property

    Private m_IsConnected As Boolean
    Public Property IsConnected() As Boolean
        Get
            Return m_IsConnected
        End Get
        Set(ByVal value As Boolean)
            m_IsConnected = value
        End Set
    End Property

    Private m_IsSelected As Boolean
    Public Property IsSelected() As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(ByVal value As Boolean)
            m_IsSelected = value
        End Set
    End Property

    Private m_DiameterInMilimeter As Double
    Public Property DiameterInMilimeter() As Double
        Get
            Return m_DiameterInMilimeter
        End Get
        Set(ByVal value As Double)
            m_DiameterInMilimeter = value
        End Set
    End Property

    ''' <summary>
    ''' IsPrimary and IsSecondary are separate flags, so nothing here stops both from being True or
    ''' both from being False.
    ''' </summary>
    Private m_IsPrimary As Boolean
    Public Property IsPrimary() As Boolean
        Get
            Return m_IsPrimary
        End Get
        Set(ByVal value As Boolean)
            m_IsPrimary = value
        End Set
    End Property

    Private m_IsSecondary As Boolean
    Public Property IsSecondary() As Boolean
        Get
            Return m_IsSecondary
        End Get
        Set(ByVal value As Boolean)
            m_IsSecondary = value
        End Set
    End Property

    Private m_AssociatedParameterName As String
    Public Property AssociatedParameterName() As String
        Get
            Return m_AssociatedParameterName
        End Get
        Set(ByVal value As String)
            m_AssociatedParameterName = value
        End Set
    End Property
End Class
