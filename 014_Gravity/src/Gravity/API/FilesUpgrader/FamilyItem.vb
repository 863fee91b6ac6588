' A bindable record describing one file in the upgrader list. Every property setter stores into
' its private backing field first and then raises PropertyChanged with the property's name, so WPF
' bindings reread the new value. Setters never compare old and new values, so assigning an
' unchanged value still raises the event.
Imports System.ComponentModel
Imports System.Windows.Media

Namespace Gravity.API.FilesUpgrader
Public Class FamilyItem
	Implements INotifyPropertyChanged

	Private _Thumbnail As ImageSource
	Public Property Thumbnail() As ImageSource
		Get
			Return _Thumbnail
		End Get
		Set(value As ImageSource)
			_Thumbnail = value
			' The string must match the property name exactly, or a binding listening for that
			' name never refreshes.
			OnPropertyChanged("Thumbnail")
		End Set
	End Property

	Private _Img As ImageSource
	Public Property Img() As ImageSource
		Get
			Return _Img
		End Get
		Set(value As ImageSource)
			_Img = value
			OnPropertyChanged("Img")
		End Set
	End Property
	Private _FileFullName As String
	''' <summary>
	''' FileFullName, FileName and FilePath are assigned independently, and nothing here keeps them
	''' consistent.
	''' </summary>
	Public Property FileFullName() As String
		Get
			Return _FileFullName
		End Get
		Set(ByVal value As String)
			_FileFullName = value
			OnPropertyChanged("FileFullName")
		End Set
	End Property
	Private _FileName As String
	Public Property FileName() As String
		Get
			Return _FileName
		End Get
		Set(ByVal value As String)
			_FileName = value
			OnPropertyChanged("FileName")
		End Set
	End Property

	Private _FilePath As String
	Public Property FilePath() As String
		Get
			Return _FilePath
		End Get
		Set(ByVal value As String)
			_FilePath = value
			OnPropertyChanged("FilePath")
		End Set
	End Property

	Private _RvtFormat As String
	Public Property RvtFormat() As String
		Get
			Return _RvtFormat
		End Get
		Set(ByVal value As String)
			_RvtFormat = value
			OnPropertyChanged("RvtFormat")
		End Set
	End Property

	Private _Status As String
	Public Property Status() As String
		Get
			Return _Status
		End Get
		Set(ByVal value As String)
			_Status = value
			OnPropertyChanged("Status")
		End Set
	End Property

	Private _OtherInfos As String
	Public Property OtherInfos() As String
		Get
			Return _OtherInfos
		End Get
		Set(ByVal value As String)
			_OtherInfos = value
			OnPropertyChanged("OtherInfos")
		End Set
	End Property

	Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

	''' <summary>
	''' RaiseEvent is a no-op when no handler is attached, so properties can be set before any
	''' binding exists. Being Overridable, derived classes can intercept each notification.
	''' </summary>
	Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
		RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
	End Sub
End Class

End Namespace
