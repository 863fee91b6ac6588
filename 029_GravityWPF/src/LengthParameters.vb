' Holds the three values edited by the length dialog. Every setter stores its value and raises
' PropertyChanged with the property's name, even when the value has not changed, so bound controls
' refresh on each assignment, including a reset.
Imports System.ComponentModel

Namespace Gravity.WPF
Public Class LengthParameters
    Implements INotifyPropertyChanged
    ' Holds Holdlength Tube or Duct
    Private m_HoldLength As Double
    Public Property HoldLength() As Double
        Get
            Return m_HoldLength
        End Get
        Set(ByVal value As Double)
            m_HoldLength = value
            OnPropertyChanged("HoldLength")
        End Set
    End Property
    Private m_NewLength As Double
    Public Property NewLength() As Double
        Get
            Return m_NewLength
        End Get
        Set(ByVal value As Double)
            m_NewLength = value
            OnPropertyChanged("NewLength")
        End Set
    End Property
    'Property Hold to Allow Owner to change Length
    Private m_IncludeOwner As Boolean
    Public Property IncludeOwner() As Boolean
        Get
            Return m_IncludeOwner
        End Get
        Set(ByVal value As Boolean)
            m_IncludeOwner = value
            OnPropertyChanged("IncludeOwner")
        End Set
    End Property


#Region "InotifyPropertyChanged Members"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name passed in must match the property name exactly, or bindings ignore the change.
    ''' RaiseEvent does nothing when no handler is attached.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
#End Region
End Class
End Namespace
