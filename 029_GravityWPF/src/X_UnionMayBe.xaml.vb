' A WPF dialog that edits an integer bit mask of nine flags, with a UnionMayBeProperties object as
' the window's DataContext. InitValues decodes Value into the flags. Each Check_Click re-encodes
' the flags into Value and into a Formula string that lists the summed bits. Formula and Value are
' dependency properties whose setters also raise PropertyChanged. Value must be set before
' InitValues runs for the flags to reflect it, and it is read back after OK.
Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Namespace Gravity.WPF
Public Class X_UnionMayBe
    Inherits System.Windows.Window
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Created once in the constructor and never replaced, so the DataContext and every handler
    ''' share this one instance.
    ''' </summary>
    Private m_ObjProperties As UnionMayBeProperties
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_ObjProperties = New UnionMayBeProperties

        ' ObjProperties returns m_ObjProperties, so the field must be assigned before this line or
        ' the DataContext would be Nothing.
        Me.DataContext = ObjProperties

    End Sub

    Private Sub NotifyPropertyChanged(ByVal pProperty As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(pProperty))
    End Sub
    Public Event PropertyChanged(ByVal Sender As System.Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    '------------------------------------------------------------------------------------------------------------------------------
    Public Event ValuesChanged(ByVal sender As System.Object, ByVal e As EventArgs)
    '					DEPENDANCY PROPERTY
    '------------------------------------------------------------------------------------------------------------------------------
    '				FORMULA PROPERTY
    Public Shared ReadOnly Formula_Property As DependencyProperty = DependencyProperty.Register(
    "Formula", GetType(String), GetType(X_UnionMayBe), New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))
    ''' <summary>
    ''' Shared callback registered for both Formula and Value. It reads the old and new values and
    ''' branches on the property name, but every branch is empty, so a change has no effect here
    ''' beyond the stored value.
    ''' </summary>
    Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim newValue As Object = e.NewValue
        Dim oldValue As Object = e.OldValue
        Select Case e.Property.Name
            Case "Formula"
            Case "Properties_1"
            Case "Properties_2"
            Case "Properties_3"
        End Select

    End Sub
    Public Property Formula() As String
        Get
            Return CStr(GetValue(Formula_Property))
        End Get
        Set(ByVal Value As String)
            SetValue(Formula_Property, Value)
            ' Raised in addition to the dependency property's own notification, and only when this
            ' CLR setter is used; a direct SetValue from elsewhere skips it.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Formula"))
        End Set
    End Property
    '						VALUE PROPERTY
    Public Shared ReadOnly Value_Property As DependencyProperty = DependencyProperty.Register(
    "Value", GetType(Integer), GetType(X_UnionMayBe), New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))
    Public Property Value() As Integer
        Get
            Return CInt(GetValue(Value_Property))
        End Get
        Set(ByVal Value As Integer)
            SetValue(Value_Property, Value)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs("Value"))
        End Set
    End Property

    Public ReadOnly Property ObjProperties() As UnionMayBeProperties
        Get
            Return m_ObjProperties
        End Get
    End Property
    ''' <summary>
    ''' Each flag is true when its power-of-two bit is set in Value, and None is true only for Value
    ''' 0. For Value 5 (1+4), Solder and BridleTr are true and every other flag is false. Bits from
    ''' 512 upward match no flag and are ignored.
    ''' </summary>
    Public Sub InitValues()
        With m_ObjProperties
            .None = (Value = 0)
            .Solder = (Value And 1) = 1
            .ElectricMuff = (Value And 2) = 2
            .BridleTr = (Value And 4) = 4
            .BridleUn = (Value And 8) = 8
            .Interlocking = (Value And 16) = 16
            .Crimping = (Value And 32) = 32
            .FemaleThread = (Value And 64) = 64
            .MaleThread = (Value And 128) = 128
            .ConeGripUnion = (Value And 256) = 256

        End With
    End Sub
    ''' <summary>
    ''' Formula becomes "0" followed by "+bit" for each set flag, in ascending bit order. With
    ''' Solder and Crimping set, this gives "0+1+32" and Value 33. Every += goes through a property
    ''' setter, so notifications fire once per appended term.
    ''' </summary>
    Private Sub SetFormula()
        ' récupération de la formule
        Me.Formula = ("0")
        Me.Value = 0
        With m_ObjProperties

            If .Solder Then Me.Formula += "+1"
            If .ElectricMuff Then Me.Formula += "+2"
            If .BridleTr Then Me.Formula += "+4"
            If .BridleUn Then Me.Formula += "+8"
            If .Interlocking Then Me.Formula += "+16"
            If .Crimping Then Me.Formula += "+32"
            If .FemaleThread Then Me.Formula += "+64"
            If .MaleThread Then Me.Formula += "+128"
            If .ConeGripUnion Then Me.Formula += "+256"

        End With

        ' This sum repeats SetValues exactly, so Value is already final when this method returns.
        With m_ObjProperties
            If .Solder Then Me.Value += 1
            If .ElectricMuff Then Me.Value += 2
            If .BridleTr Then Me.Value += 4
            If .BridleUn Then Me.Value += 8
            If .Interlocking Then Me.Value += 16
            If .Crimping Then Me.Value += 32
            If .FemaleThread Then Me.Value += 64
            If .MaleThread Then Me.Value += 128
            If .ConeGripUnion Then Me.Value += 256

        End With
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------------
    Private Sub SetValues()
        ' The flags are distinct powers of two, so the sum equals their bitwise OR and lies
        ' between 0 and 511. None is neither read nor updated here.
        Me.Value = 0

        With m_ObjProperties
            If .Solder Then Me.Value += 1
            If .ElectricMuff Then Me.Value += 2
            If .BridleTr Then Me.Value += 4
            If .BridleUn Then Me.Value += 8
            If .Interlocking Then Me.Value += 16
            If .Crimping Then Me.Value += 32
            If .FemaleThread Then Me.Value += 64
            If .MaleThread Then Me.Value += 128
            If .ConeGripUnion Then Me.Value += 256

        End With
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, so a window shown with ShowDialog returns False.
    ''' </summary>
    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        ' DialogResult can only be set on a window opened with ShowDialog, and setting it there
        ' already closes the window.
        Me.DialogResult = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Zeroing Value before InitValues clears all nine flags and sets None to true, so the
    ''' properties object returns to its constructor state.
    ''' </summary>
    Private Sub BtnDefault_click(sender As Object, e As RoutedEventArgs)
        Me.Formula = ("0")
        Me.Value = 0
        InitValues()

    End Sub

    Private Sub OnDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
    End Sub

    ''' <summary>
    ''' SetFormula already computes Value, so SetValues recomputes the same number. None is not
    ''' refreshed on clicks and keeps whatever InitValues last set.
    ''' </summary>
    Private Sub Check_Click(sender As Object, e As RoutedEventArgs)
        SetFormula()
        SetValues()
    End Sub


    ''' <summary>
    ''' Places the dialog just to the right of its owner with the top edges aligned; this is skipped
    ''' when there is no owner.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        If Me.Owner IsNot Nothing Then
            Me.Left = Owner.Left + Owner.Width
            Me.Top = Owner.Top
        End If
    End Sub
End Class

''' <summary>
''' Holds one Boolean per flag. Each setter raises PropertyChanged with its own name even when the
''' value does not change.
''' </summary>
Public Class UnionMayBeProperties : Implements System.ComponentModel.INotifyPropertyChanged
	Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private m_None As Boolean
	Private m_Solder As Boolean
	Private m_ElectricMuff As Boolean
	Private m_BridleTr As Boolean
	Private m_BridleUn As Boolean
	Private m_Interlocking As Boolean
	Private m_Crimping As Boolean
	Private m_FemaleThread As Boolean
	Private m_MaleThread As Boolean
    Private m_ConeGripUnion As Boolean

    Public Sub New()
        MyBase.New()
        ' Starts with None true and every other flag false, which matches Value 0.
        m_None = True
    End Sub


    Public Property None() As Boolean
        Get
            Return m_None
        End Get
        Set(value As Boolean)
            m_None = value
            OnPropertyChanged("None")
        End Set
    End Property

    Public Property Solder() As Boolean
		Get
			Return m_Solder
		End Get
		Set(value As Boolean)
			m_Solder = value
			OnPropertyChanged("Solder")
		End Set
	End Property

	Public Property ElectricMuff() As Boolean
		Get
			Return m_ElectricMuff
		End Get
		Set(value As Boolean)
			m_ElectricMuff = value
			OnPropertyChanged("ElectricMuff")
		End Set
	End Property

	Public Property BridleTr() As Boolean
		Get
			Return m_BridleTr
		End Get
		Set(value As Boolean)
			m_BridleTr = value
			OnPropertyChanged("BridleTr")
		End Set
	End Property

	Public Property BridleUn() As Boolean
		Get
			Return m_BridleUn
		End Get
		Set(value As Boolean)
			m_BridleUn = value
			OnPropertyChanged("BridleUn")
		End Set
	End Property

	Public Property Interlocking() As Boolean
		Get
			Return m_Interlocking
		End Get
		Set(value As Boolean)
			m_Interlocking = value
			OnPropertyChanged("Interlocking")
		End Set
	End Property

	Public Property Crimping() As Boolean
		Get
			Return m_Crimping
		End Get
		Set(value As Boolean)
			m_Crimping = value
			OnPropertyChanged("Crimping")
		End Set
	End Property

	Public Property FemaleThread() As Boolean
		Get
			Return m_FemaleThread
		End Get
		Set(value As Boolean)
			m_FemaleThread = value
			OnPropertyChanged("FemaleThread")
		End Set
	End Property

	Public Property MaleThread() As Boolean
		Get
			Return m_MaleThread
		End Get
		Set(value As Boolean)
			m_MaleThread = value
			OnPropertyChanged("MaleThread")
		End Set
	End Property

	Public Property ConeGripUnion() As Boolean
		Get
			Return m_ConeGripUnion
		End Get
		Set(value As Boolean)
			m_ConeGripUnion = value
			OnPropertyChanged("ConeGripUnion")
		End Set
	End Property

    ''' <summary>
    ''' Shared by all setters; the name passed must match the property name exactly for bindings to
    ''' refresh.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PropertyName))
    End Sub

End Class
End Namespace
