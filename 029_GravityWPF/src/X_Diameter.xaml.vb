' Provides a WPF dialog that collects up to four parameter names, X1 to X4, and shows them joined
' as a formula string. The window creates an XDiameterProperties view-model and sets it as its
' DataContext. After the window has loaded, each change to X1 to X4 rebuilds the view-model's name
' list from the non-empty entries and writes the joined text to the Formula and Value dependency
' properties. InitValues works the other way, spreading the stored list back into X1 to X4. Option
' Compare Text makes the string comparisons in this file case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows.Controls.Primitives

Imports System.Collections.Generic

Namespace Gravity.WPF

	Partial Public Class X_Diameter
		Inherits System.Windows.Window
		Implements INotifyPropertyChanged

		Private WithEvents m_ObjProperties As XDiameterProperties

		'*****************************************************************' 
		'**** events definition' 
		'*****************************************************************' 
		Public Event ValuesChanged(ByVal sender As Object, ByVal e As EventArgs)
		Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

		''' <summary>
		''' Both properties are registered as strings and share the OnValueChanged callback. Their
		''' CLR wrappers below also raise PropertyChanged by hand after SetValue.
		''' </summary>
		Public Shared ReadOnly Formula_Property As DependencyProperty = DependencyProperty.Register("Formula", GetType(System.String), GetType(X_Diameter), New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))
		Public Shared ReadOnly Value_Property As DependencyProperty = DependencyProperty.Register("Value", GetType(System.String), GetType(X_Diameter), New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

		'*****************************************************************' 
		'*** constructor' 
		'*****************************************************************' 
		Public Sub New()

			MyBase.New()

			InitializeComponent()

			m_ObjProperties = New XDiameterProperties()

			' The view-model is created first, so bindings without an explicit source resolve to a
			' live object rather than Nothing.
			MyBase.DataContext = ObjProperties
		End Sub

		Private Sub NotifyPropertyChanged(ByVal pProperty As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))
		End Sub

		Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
			Dim newValue As Object = e.NewValue
			Dim oldValue As Object = e.OldValue
			Dim dpName As String = e.Property.Name


			Select Case dpName
				Case "Formula"
				Case "Properties_1"
				Case "Properties_2"
				Case "Properties_3"
			End Select
		End Sub

		Public Property Formula() As System.String
			Get
				Return CType(GetValue(Formula_Property), String)
			End Get
			Set(ByVal value As System.String)
				SetValue([Formula_Property], value)
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Formula"))
			End Set
		End Property
		Public Property Value() As System.String
			Get
				Return CType(GetValue(Value_Property), String)
			End Get
			Set(ByVal value As System.String)
				SetValue([Value_Property], value)
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Value"))
			End Set
		End Property

		Public ReadOnly Property ObjProperties As XDiameterProperties
			Get

				Return m_ObjProperties

			End Get
		End Property

		Public Sub InitValues()

			m_ObjProperties.InitValues()

		End Sub

		Private Sub SetFormula()

			Formula = "dx"

			With m_ObjProperties

			End With

		End Sub
		Private Sub SetValues()

			Value = "dx"

			With m_ObjProperties

			End With

		End Sub

		'*****************************************************************' 
		'*** button cancel click event' 
		'*****************************************************************' 
		Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
			MyBase.Close()
		End Sub

		'*****************************************************************' 
		'*** button OK click event' 
		'*****************************************************************' 
		Private Sub BtnOk_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
			' Setting DialogResult to True lets a ShowDialog caller tell OK from Cancel, which
			' closes without setting it and so returns False.
			MyBase.DialogResult = True
			MyBase.Close()
		End Sub

		'*****************************************************************' 
		'*** button default click event' 
		'*****************************************************************' 
		Private Sub BtnDefault_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
			' Once the Window_Loaded handler is attached and the stored list is non-empty,
			' InitValues fires the X setters. VmPropertyChanged then overwrites this "dx" text
			' with the joined names.
			Formula = "dx"
			Value = "dx"
			InitValues()

		End Sub

		'*****************************************************************' 
		'*** Handle double click event for radio button' 
		'*****************************************************************' 
		Private Sub OnDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
		End Sub

		'*****************************************************************' 
		'*** Handle checked selection for radio button' 
		'*****************************************************************' 
		Private Sub Check_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
			SetFormula()
			SetValues()
		End Sub

		Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)

			'is command window
			If Owner IsNot Nothing Then
				' Docks this window against the owner's right edge, top-aligned. For example, an
				' owner at Left 100 with Width 400 puts this window at Left 500.
				Left = Owner.Left + Owner.Width
				Top = Owner.Top
			End If

			' The handler is attached only at load, so X1 to X4 changes made before the window is
			' shown do not update Formula or Value.
			AddHandler m_ObjProperties.PropertyChanged, AddressOf VmPropertyChanged
		End Sub

		Private Sub VmPropertyChanged(sender As Object, e As PropertyChangedEventArgs)

			Select Case e.PropertyName
				' The list is rebuilt from all four slots on any single change, skipping empty
				' ones; VB also treats Nothing as equal to String.Empty. For example, X1 "a", X2
				' "", X3 "b" and X4 "" give the list a, b and Formula "a;b".
				Case "X1", "X2", "X3", "X4"
					Dim lList As List(Of String) = New List(Of String)
					If m_ObjProperties.X1 <> String.Empty Then lList.Add(m_ObjProperties.X1)
					If m_ObjProperties.X2 <> String.Empty Then lList.Add(m_ObjProperties.X2)
					If m_ObjProperties.X3 <> String.Empty Then lList.Add(m_ObjProperties.X3)
					If m_ObjProperties.X4 <> String.Empty Then lList.Add(m_ObjProperties.X4)

					m_ObjProperties.ListAssociatedParameterName = lList
					Formula = String.Join(";", lList.ToArray())
					Value = Formula
			End Select
		End Sub

	End Class

	Public Class XDiameterProperties
		Implements INotifyPropertyChanged

		Private m_ListAssociatedParameterName As List(Of String)
		Private m_NbParameter As Integer

		Private m_X1 As String
		Private m_X2 As String
		Private m_X3 As String
		Private m_X4 As String

		Public Shadows Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

		'*****************************************************************' 
		'**** declaration region' 
		'*****************************************************************' 

		Public Sub New()

			m_ListAssociatedParameterName = New List(Of String)

		End Sub

		Public Sub InitValues()

			' The loop reads a snapshot copy, because each X setter runs the window's handler,
			' which replaces ListAssociatedParameterName.
			Dim lList As List(Of String) = New List(Of String)(m_ListAssociatedParameterName)
			m_NbParameter = lList.Count
			' An empty list leaves X1 to X4 untouched. Otherwise the names fill X1 upward and the
			' leftover slots get String.Empty; for example, two names set X1 and X2 and clear X3
			' and X4. Names past the fourth are ignored.
			If m_NbParameter > 0 Then
				For I As Int32 = 0 To 3
					Me.SetPropertyValueByName(Me, "X" & (I + 1).ToString, If(I < m_NbParameter, lList(I), String.Empty))
				Next
			End If

		End Sub
		''' <summary>
		''' Sets a public instance property through reflection, so that property's setter, with its
		''' change notification, runs. It returns False and sets nothing when the property is
		''' missing or read-only.
		''' </summary>
		Private Function SetPropertyValueByName(obj As Object, name As String, value As Object) As Boolean
			Dim pi = obj.[GetType]().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.[Public])

			If pi Is Nothing OrElse Not pi.CanWrite Then
				Return False
			End If

			pi.SetValue(obj, value, Nothing)
			Return True
		End Function

		Public Property X1() As String
			Get
				Return m_X1
			End Get
			Set
				m_X1 = Value
				OnPropertyChanged("X1")
			End Set
		End Property
		Public Property X2() As String
			Get
				Return m_X2
			End Get
			Set
				m_X2 = Value
				OnPropertyChanged("X2")
			End Set
		End Property
		Public Property X3() As String
			Get
				Return m_X3
			End Get
			Set
				m_X3 = Value
				OnPropertyChanged("X3")
			End Set
		End Property
		Public Property X4() As String
			Get
				Return m_X4
			End Get
			Set
				m_X4 = Value
				OnPropertyChanged("X4")
			End Set
		End Property
		Public Property ListAssociatedParameterName() As List(Of String)
			Get
				Return m_ListAssociatedParameterName
			End Get
			Set
				m_ListAssociatedParameterName = Value
				OnPropertyChanged("ListAssociatedParameterName")
			End Set
		End Property
		''' <summary>
		''' Holds the count recorded by InitValues. Unlike the X properties, its setter raises no
		''' change notification.
		''' </summary>
		Public Property NbParameter() As Integer
			Get
				Return m_NbParameter
			End Get
			Set
				m_NbParameter = Value
			End Set
		End Property

		Private Sub OnPropertyChanged(ByVal PropertyName As String)

			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))

		End Sub
	End Class
End Namespace
