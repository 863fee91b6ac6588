' A WPF dialog lets the user tick kinds of union and turns the ticks into a numeric Value and a
' text Formula. X_TypesUnion owns one TypesUnionProperties instance, sets it as DataContext, and
' reads or writes its Boolean flags. InitValues decodes Value into flags, while Check_Click
' rebuilds Formula and then Value from the flags. Formula and Value are dependency properties that
' also raise PropertyChanged on every set. Option Compare Text makes string comparisons in this
' file, such as the Select Case on property names, ignore case.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input

Namespace Gravity.WPF
	Public Class X_TypesUnion
		Implements INotifyPropertyChanged
		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
		Private Sub NotifyPropertyChanged(pProperty As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))
		End Sub

		Private m_ObjProperties As TypesUnionProperties
		Public Event ValuesChanged(ByVal sender As Object, ByVal e As EventArgs)

		''' <summary>
		''' Registered without a default value, so Formula starts as Nothing and Value as 0 until
		''' set; both properties share OnValueChanged as their change callback.
		''' </summary>
		Public Shared ReadOnly Formula_Property As DependencyProperty =
		   DependencyProperty.Register("Formula",
									   GetType(String),
									   GetType(X_TypesUnion),
									   New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))
		Public Shared ReadOnly Value_Property As DependencyProperty =
		   DependencyProperty.Register("Value",
									   GetType(Int32),
									   GetType(X_TypesUnion),
									   New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

		''' <summary>
		''' m_ObjProperties must exist before InitValues, which writes into it; with Value still 0
		''' at this point, InitValues ticks only None. Setting DataContext afterwards lets bindings
		''' resolve against the flags object.
		''' </summary>
		Public Sub New()
			InitializeComponent()
			m_ObjProperties = New TypesUnionProperties
			InitValues()
			Me.DataContext = ObjProperties
		End Sub

		Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
			Dim vNewValue = e.NewValue
			Dim vOldValue = e.OldValue

			Select Case e.Property.Name

				Case "Formula"
				Case "Properties_1"
				Case "Properties_2"
				Case "Properties_3"
			End Select

		End Sub
		Public Property Formula As String
			Get
				Return DirectCast(GetValue(Formula_Property), String)
			End Get
			Set(ByVal value As String)
				SetValue(Formula_Property, value)
				' Raised on every set, even when the value is unchanged, in addition to the
				' dependency-property notification from SetValue.
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Formula"))
			End Set
		End Property
		Public Property Value() As Int32
			Get
				Return DirectCast(GetValue(Value_Property), Int32)
			End Get
			Set(ByVal pValue As Int32)
				SetValue(Value_Property, pValue)
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Value"))
			End Set
		End Property

		Public ReadOnly Property ObjProperties As TypesUnionProperties
			Get
				Return m_ObjProperties
			End Get
		End Property

		''' <summary>
		''' Decodes Value by masking it with each item's number from 1 to 9. A mask that is not a
		''' single bit needs all of its bits present: for Value = 5, Solder (5 And 1 = 1), BridleUn
		''' (5 And 4 = 4) and Interlocking (5 And 5 = 5) are ticked, but BridleTr is not (5 And 3 =
		''' 1).
		''' </summary>
		Public Sub InitValues()
			With m_ObjProperties
				' None is ticked only while Value is 0.
				.None = (Value = 0)
				.Solder = ((Value And 1) = 1)
				.ElectricMuff = ((Value And 2) = 2)
				.BridleTr = ((Value And 3) = 3)
				.BridleUn = ((Value And 4) = 4)
				.Interlocking = ((Value And 5) = 5)
				.Crimping = ((Value And 6) = 6)
				.FemaleThread = ((Value And 7) = 7)
				.MaleThread = ((Value And 8) = 8)
				.ConeGripUnion = ((Value And 9) = 9)
			End With
		End Sub

		''' <summary>
		''' Builds Formula as text, starting from "0" and appending "+n" for each ticked item, so
		''' Solder and BridleTr give "0+1+3". Each += reads and rewrites the dependency property, so
		''' PropertyChanged fires once per ticked item.
		''' </summary>
		Private Sub SetFormula()
			Me.Formula = "0"
			Value = 0
			With m_ObjProperties
				If .Solder = True Then
					Formula += "+1"
				End If
				If .ElectricMuff = True Then
					Formula += "+2"
				End If
				If .BridleTr = True Then
					Formula += "+3"
				End If
				If .BridleUn = True Then
					Formula += "+4"
				End If
				If .Interlocking = True Then
					Formula += "+5"
				End If
				If .Crimping = True Then
					Formula += "+6"
				End If
				If .FemaleThread = True Then
					Formula += "+7"
				End If
				If .MaleThread = True Then
					Formula += "+8"
				End If
				If .ConeGripUnion = True Then
					Formula += "+9"
				End If
			End With

			' This pass weights the items as powers of two, from 1 through 256; Solder and
			' BridleTr give 1 + 4 = 5.
			With m_ObjProperties
				If .Solder = True Then
					Value += 1
				End If
				If .ElectricMuff = True Then
					Value += 2
				End If
				If .BridleTr = True Then
					Value += 4
				End If
				If .BridleUn = True Then
					Value += 8
				End If
				If .Interlocking = True Then
					Value += 16
				End If
				If .Crimping = True Then
					Value += 32
				End If
				If .FemaleThread = True Then
					Value += 64
				End If
				If .MaleThread = True Then
					Value += 128
				End If
				If .ConeGripUnion = True Then
					Value += 256
				End If
			End With

		End Sub

		''' <summary>
		''' Resets Value to 0 and adds each ticked item's number from 1 to 9, so Solder and BridleTr
		''' give 1 + 3 = 4, and all nine ticked give 45.
		''' </summary>
		Private Sub SetValues()
			Value = 0
			With m_ObjProperties
				If .Solder = True Then
					Value += 1
				End If
				If .ElectricMuff = True Then
					Value += 2
				End If
				If .BridleTr = True Then
					Value += 3
				End If
				If .BridleUn = True Then
					Value += 4
				End If
				If .Interlocking = True Then
					Value += 5
				End If
				If .Crimping = True Then
					Value += 6
				End If
				If .FemaleThread = True Then
					Value += 7
				End If
				If .MaleThread = True Then
					Value += 8
				End If
				If .ConeGripUnion = True Then
					Value += 9
				End If
			End With

		End Sub

		''' <summary>
		''' Closes without setting DialogResult, so a ShowDialog caller gets False.
		''' </summary>
		Private Sub BtnCancel_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
			Me.Close()
		End Sub

		''' <summary>
		''' Setting DialogResult works only when the window was opened with ShowDialog, whose caller
		''' then receives True.
		''' </summary>
		Private Sub BtnOk_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
			DialogResult = True
			Me.Close()
		End Sub

		''' <summary>
		''' Clears Formula and Value before InitValues so the flags are decoded from 0: None is
		''' ticked and every other item is cleared, while ByDefault keeps its current value.
		''' </summary>
		Private Sub BtnDefault_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
			Me.Formula = "0"
			Value = 0
			InitValues()
		End Sub

		Private Sub OnDoubleClick(sender As Object, e As MouseButtonEventArgs)

		End Sub

		''' <summary>
		''' SetValues runs after SetFormula, so the Value left after a click is the 1-to-9 sum from
		''' SetValues, replacing the power-of-two total set by SetFormula.
		''' </summary>
		Private Sub Check_Click(sender As Object, e As RoutedEventArgs)
			SetFormula()
			SetValues()
		End Sub

		Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

			'//demande de positionnement du parent
			If Owner IsNot Nothing Then
				' Places the window just right of its owner with top edges aligned: an owner at
				' Left 100 with Width 400 puts this window at Left 500.
				Left = Owner.Left + Owner.Width
				Top = Owner.Top
			End If

		End Sub
	End Class

	''' <summary>
	''' Holds one Boolean flag per union kind for binding; each setter raises PropertyChanged with
	''' its property name, even when the value does not change.
	''' </summary>
	Public Class TypesUnionProperties
		Implements INotifyPropertyChanged
		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
		Private Sub OnPropertyChanged(PropertyName As String)

			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))

		End Sub

		Public Sub New()
		End Sub

		''' <summary>
		''' ByDefault and None start True; every other flag starts False.
		''' </summary>
		Private m_ByDefault As Boolean = True
		Public Property ByDefault As Boolean
			Get
				Return m_ByDefault
			End Get
			Set(value As Boolean)
				m_ByDefault = value
				OnPropertyChanged("ByDefault")
			End Set
		End Property

		Private m_None As Boolean = True
		Public Property None As Boolean
			Get
				Return m_None
			End Get
			Set(value As Boolean)
				m_None = value
				OnPropertyChanged("None")
			End Set
		End Property

		Private m_Solder As Boolean
		Public Property Solder As Boolean
			Get
				Return m_Solder
			End Get
			Set(value As Boolean)
				m_Solder = value
				OnPropertyChanged("Solder")
			End Set
		End Property

		Private m_ElectricMuff As Boolean
		Public Property ElectricMuff As Boolean
			Get
				Return m_ElectricMuff
			End Get
			Set(value As Boolean)
				m_ElectricMuff = value
				OnPropertyChanged("ElectricMuff")
			End Set
		End Property

		Private m_BridleTr As Boolean
		Public Property BridleTr As Boolean
			Get
				Return m_BridleTr
			End Get
			Set(value As Boolean)
				m_BridleTr = value
				OnPropertyChanged("BridleTr")
			End Set
		End Property

		Private m_BridleUn As Boolean
		Public Property BridleUn As Boolean
			Get
				Return m_BridleUn
			End Get
			Set(value As Boolean)
				m_BridleUn = value
				OnPropertyChanged("BridleUn")
			End Set
		End Property

		Private m_Interlocking As Boolean
		Public Property Interlocking As Boolean
			Get
				Return m_Interlocking
			End Get
			Set(value As Boolean)
				m_Interlocking = value
				OnPropertyChanged("Interlocking")
			End Set
		End Property

		Private m_Crimping As Boolean
		Public Property Crimping As Boolean
			Get
				Return m_Crimping
			End Get
			Set(value As Boolean)
				m_Crimping = value
				OnPropertyChanged("Crimping")
			End Set
		End Property

		Private m_FemaleThread As Boolean
		Public Property FemaleThread As Boolean
			Get
				Return m_FemaleThread
			End Get
			Set(value As Boolean)
				m_FemaleThread = value
				OnPropertyChanged("FemaleThread")
			End Set
		End Property

		Private m_MaleThread As Boolean
		Public Property MaleThread As Boolean
			Get
				Return m_MaleThread
			End Get
			Set(value As Boolean)
				m_MaleThread = value
				OnPropertyChanged("MaleThread")
			End Set
		End Property

		Private m_ConeGripUnion As Boolean
		Public Property ConeGripUnion As Boolean
			Get
				Return m_ConeGripUnion
			End Get
			Set(value As Boolean)
				m_ConeGripUnion = value
				OnPropertyChanged("ConeGripUnion")
			End Set
		End Property
	End Class
End Namespace
