' Code-behind for a user control that edits an angle through a slider named CircularSlider and a
' ring of clickable preset ellipses. AngleValue, RelativeAngle and ValueContraint are dependency
' properties whose CLR setters also raise PropertyChanged. The constructor makes the control its
' own DataContext, so its XAML binds to these properties directly. Preset clicks and the mouse
' wheel write CircularSlider.Value, and the value-changed handler reports each new value through
' AngleChanged, passing the previous value as the hold value.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading
Imports Infragistics.Windows.Editors
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class CircularAngleSlider
    Inherits Controls.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Handlers receive the new angle as Value and, as raised in Value_Changed, the previous slider
    ''' value as HoldValue.
    ''' </summary>
    Delegate Sub AngleChangedEventHandler(ByVal sender As Object, ByVal Value As Double, ByVal HoldValue As Double?)
    Event AngleChanged As AngleChangedEventHandler

    Delegate Sub AngleValidateEventHandler(ByVal sender As Object, ByVal NewValue As Double, ByVal HoldValue As Double?)
    Event AngleValidate As AngleChangedEventHandler

    ''' <summary>
    ''' Set to true by a left-button press on the ellipse and back to false on release.
    ''' </summary>
    Private _isPressed As Boolean = False
    Private _templateCanvas As Canvas = Nothing
    Private _AngleValue As Double
    Private _RelativeAngle As Boolean
    Private _IsPlumbingFixtures As Boolean
    Private _HoldValue As Double

    '++ AngleValue +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Shared ReadOnly AngleValue_Property As DependencyProperty = _
  DependencyProperty.Register("AngleValue", GetType(Double), GetType(CircularAngleSlider), _
                                  New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    ''' <summary>
    ''' Bindings and styles write the dependency property directly without calling this setter, so
    ''' PropertyChanged fires only when code assigns the property.
    ''' </summary>
    Public Property AngleValue() As Double
        Get
            Return CType(GetValue(AngleValue_Property), Double)
        End Get
        Set(ByVal Value As Double)
            SetValue(AngleValue_Property, Value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Name))
        End Set
    End Property

    '++ RelativeAngle +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Shared ReadOnly RelativeAngle_Property As DependencyProperty = _
  DependencyProperty.Register("RelativeAngle", GetType(Boolean), GetType(CircularAngleSlider), _
                                  New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    Public Property RelativeAngle() As Boolean
        Get
            Return CType(GetValue(RelativeAngle_Property), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            SetValue(RelativeAngle_Property, Value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Name))
        End Set
    End Property

    '++ ValueContraint ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Shared ReadOnly ValueContraint_Property As DependencyProperty = _
  DependencyProperty.Register("ValueContraint", GetType(ValueConstraint), GetType(CircularAngleSlider), _
                                  New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    ''' <summary>
    ''' Holds the allowed range for the angle, which the constructor sets to -360 through 360
    ''' inclusive.
    ''' </summary>
    Public Property ValueContraint() As ValueConstraint
        Get
            Return CType(GetValue(ValueContraint_Property), ValueConstraint)
        End Get
        Set(ByVal Value As ValueConstraint)
            SetValue(ValueContraint_Property, Value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Name))
        End Set
    End Property

    ''' <summary>
    ''' Plain CLR property over a private field: it raises no change notification and, because it is
    ''' not a dependency property, it cannot be a binding target.
    ''' </summary>
    Public Property HoldValue() As Double
        Get
            Return _HoldValue
        End Get
        Set(ByVal value As Double)
            _HoldValue = value
        End Set
    End Property
    Dim m_ValueContraint As ValueConstraint
    Public Sub New()
        InitializeComponent()
        ' The default range covers a full turn in either direction.
        ValueContraint = New ValueConstraint With {.MinInclusive = -360, .MaxInclusive = 360}
        ' Because the control is its own DataContext, its XAML can bind to AngleValue and the
        ' other properties by name.
        DataContext = Me
    End Sub

    Public Event PropertyChanged(ByVal sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Delegate Sub ValuesChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Event ValuesChanged As ValuesChangedEventHandler

    Private Shared Sub OnValueChanged(ByVal source As System.Windows.DependencyObject, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        Dim oldval As Object = e.OldValue
    End Sub


    Private Sub Value_Changed(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object))
        ' The event args carry Object values, so both are converted with CDbl; the old value is
        ' passed as HoldValue so handlers can compare it with the new one or restore it.
        RaiseEvent AngleChanged(Me, CDbl(e.NewValue), CDbl(e.OldValue))
    End Sub


    Private Sub Ellipse_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs)
        _isPressed = True
    End Sub

    Private Sub Ellipse_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs)
        _isPressed = False
    End Sub

    ''' <summary>
    ''' The eight preset handlers each set the slider to a fixed multiple of 45 degrees, from 0
    ''' through 315, whatever its current value.
    ''' </summary>
    Private Sub Ellipse_0_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 0
    End Sub

    Private Sub Ellipse_45_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 45
    End Sub

    Private Sub Ellipse_90_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 90
    End Sub

    Private Sub Ellipse_135_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 135
    End Sub

    Private Sub Ellipse_180_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 180
    End Sub

    Private Sub Ellipse_225_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 225
    End Sub

    Private Sub Ellipse_270_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 270
    End Sub

    Private Sub Ellipse_315_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularSlider.Value = 315
    End Sub

    Private Sub Slider_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Input.MouseWheelEventArgs)
        Dim mouseEvents As MouseWheelEventArgs = e
        Dim angle As Double = CircularSlider.Value
        ' A positive Delta (wheel rolled away from the user) adds 5 degrees; a zero or negative
        ' Delta subtracts 5.
        If mouseEvents.Delta > 0 Then
            angle += 5

        Else
            angle -= 5
        End If
        ' Wrap-around keeps 360 itself: from 355 one notch up gives 360, and the next gives 365,
        ' which resets to 0; from 0 one notch down gives -5, which becomes 355.
        If angle > 360 Then
            angle = 0
        End If
        If angle < 0 Then
            angle = 355
        End If
        CircularSlider.Value = angle
    End Sub


End Class
