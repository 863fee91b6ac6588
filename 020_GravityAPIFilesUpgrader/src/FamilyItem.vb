' Holds the display data for one file row: two image sources and several text fields such as name,
' path, format and status. Every setter stores the new value and then raises PropertyChanged with
' that property's name, so a WPF view bound to the item refreshes the changed field.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Windows.Media

Public Class FamilyItem
    Implements INotifyPropertyChanged

    Private _Thumbnail As ImageSource
    Public Property Thumbnail As ImageSource
        Get
            Return Me._Thumbnail
        End Get
        Set
            Me._Thumbnail = Value
            ' The property name is passed as a literal, so renaming a property without changing
            ' this string leaves bound views showing the old value.
            Me.OnPropertyChanged("Thumbnail")
        End Set
    End Property

    Private _Img As ImageSource
    Public Property Img As ImageSource
        Get
            Return Me._Img
        End Get
        Set
            Me._Img = Value
            Me.OnPropertyChanged("Img")
        End Set
    End Property

    ''' <summary>
    ''' FileFullName, FileName and FilePath are stored separately; setting one never updates the
    ''' others, so callers keep them consistent.
    ''' </summary>
    Private _FileFullName As String
    Public Property FileFullName As String
        Get
            Return Me._FileFullName
        End Get
        Set
            Me._FileFullName = Value
            Me.OnPropertyChanged("FileFullName")
        End Set
    End Property

    Private _FileName As String
    Public Property FileName As String
        Get
            Return Me._FileName
        End Get
        Set
            Me._FileName = Value
            Me.OnPropertyChanged("FileName")
        End Set
    End Property

    Private _FilePath As String
    Public Property FilePath As String
        Get
            Return Me._FilePath
        End Get
        Set
            Me._FilePath = Value
            Me.OnPropertyChanged("FilePath")
        End Set
    End Property

    Private _RvtFormat As String
    Public Property RvtFormat As String
        Get
            Return Me._RvtFormat
        End Get
        Set
            Me._RvtFormat = Value
            Me.OnPropertyChanged("RvtFormat")
        End Set
    End Property

    Private _Status As String
    Public Property Status As String
        Get
            Return Me._Status
        End Get
        Set
            ' No equality check precedes the event, so assigning the same status again still
            ' notifies listeners.
            Me._Status = Value
            Me.OnPropertyChanged("Status")
        End Set
    End Property

    Private _OtherInfos As String
    Public Property OtherInfos As String
        Get
            Return Me._OtherInfos
        End Get
        Set
            Me._OtherInfos = Value
            Me.OnPropertyChanged("OtherInfos")
        End Set
    End Property

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Overridable so a derived class can extend notification; with no subscriber, RaiseEvent does
    ''' nothing.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
End Class
