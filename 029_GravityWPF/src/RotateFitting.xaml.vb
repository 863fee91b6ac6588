' A dialog for entering a rotation angle, with a relative or absolute mode and flags for
' connection and plumbing fixtures. Each setting is a dependency property. Its CLR wrapper also
' raises INotifyPropertyChanged, and a shared OnValueChanged callback reacts to changes by
' property name. The constructor limits entry to -360..360. OK closes with DialogResult True;
' Cancel closes without setting it.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

Namespace Gravity.WPF
Partial Public Class RotateFitting
        Implements INotifyPropertyChanged

#Region "Elements"

    ' used to simulate RenderTarget on which we show our lines
    Private TemplateCanvas As Canvas = Nothing
    Private IsPressed As Boolean = False

#End Region

#Region "Properties"

    ' Using a DependencyProperty as the backing store for AngleValue.  This enables animation, styling, binding, etc...
    Public Shared ReadOnly AngleValue_Property As DependencyProperty = _
         DependencyProperty.Register("AngleValue", _
                                     GetType(Double), GetType(RotateFitting), _
                                     New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))


    ' Using a DependencyProperty as the backing store for RelativeAngle.  This enables animation, styling, binding, etc...
    Public Shared ReadOnly RelativeAngle_Property As DependencyProperty = _
         DependencyProperty.Register("RelativeAngle", _
                                     GetType(Boolean), GetType(RotateFitting), _
                                     New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    ' Using a DependencyProperty as the backing store for Ishost indicator.  This enables animation, styling, binding, etc...
    Public Shared ReadOnly IsConnected_Property As DependencyProperty = _
         DependencyProperty.Register("IsConnected", _
                                     GetType(Boolean), GetType(RotateFitting), _
                                     New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.AffectsMeasure))


    ' Using a DependencyProperty as the backing store for Elément de plomberie
    Public Shared ReadOnly IsPlumbingFixtures_Property As DependencyProperty = _
         DependencyProperty.Register("IsPlumbingFixtures", _
                                     GetType(Boolean), GetType(RotateFitting), _
                                     New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    ' Using a DependencyProperty as the backing store for Contraint sur ValueEditor.  This enables animation, styling, binding, etc...
    Public Shared ReadOnly ValueContraint_Property As DependencyProperty = _
     DependencyProperty.Register("ValueContraint", GetType(Infragistics.Windows.Editors.ValueConstraint), GetType(RotateFitting), _
                                        New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

  ''' <summary>
  ''' The metadata gives only a callback, so the default is 0. OnValueChanged has no case for this
  ''' name, so changes have no side effect here.
  ''' </summary>
  Public Shared ReadOnly ElementCount_Property As DependencyProperty =
    DependencyProperty.Register("ElementCount",
                                GetType(Integer), GetType(RotateFitting),
                                New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

#End Region

  ' Cette fonction est appele lors d'un changement d'une propriété d'une class DependencyProperty
  Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
    Dim oldvalue As Object = e.OldValue
    ' The cast holds because every property using this callback is registered with RotateFitting
    ' as its owner.
    Dim rotateWindow As RotateFitting = DirectCast(source, RotateFitting)

    ' Option Compare Text makes this name match case-insensitive. AngleValue and RelativeAngle
    ' fall into empty cases, so only IsPlumbingFixtures has an effect.
    Select Case e.Property.Name
      Case "AngleValue"

      Case "RelativeAngle"

      Case "IsPlumbingFixtures"

        ' True selects wording for rotating a plumbing fixture. False describes the relative mode
        ' as rotation against a connected element.
        If CBool(e.NewValue) Then
          rotateWindow.CkTypeRotation.ToolTip = "Rotation d'un élément (Angle de rotation Relatif) ou (Angle de rotation Absolu)..."
        Else
          rotateWindow.CkTypeRotation.ToolTip = "Rotation par rapport un élément connecté (Angle de rotation Relatif) ou pas (Angle de rotation Absolu)..."
        End If
    End Select
  End Sub

  Public Event ValuesChanged(ByVal sender As Object, ByVal e As EventArgs)

  ''' <summary>
  ''' The -360..360 constraint allows up to a full turn in either direction. Until this line the
  ''' property holds Nothing, because its metadata gives no default.
  ''' </summary>
  Public Sub New()
    ' Cet appel est requis par le concepteur.
    InitializeComponent()

    ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    ValueContraint = New Infragistics.Windows.Editors.ValueConstraint() With {.MinInclusive = -360, .MaxInclusive = 360}

  End Sub

  ''' <summary>
  ''' PropertyChanged is raised only when code goes through this setter. Bindings, styles and
  ''' animations write the dependency property directly and skip it. The same holds for each wrapper
  ''' below.
  ''' </summary>
  Public Property AngleValue() As Double
    Get
      ' DirectCast is enough because the registered type is Double, and an unset property reads as
      ' the 0.0 default.
      Return DirectCast(GetValue(AngleValue_Property), Double)
    End Get
    Set(ByVal value As Double)
      SetValue(AngleValue_Property, value)
      ' Raised after SetValue, so handlers that read AngleValue see the new value.
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AngleValue"))
    End Set
  End Property

  Public Property RelativeAngle() As Boolean
    Get
      Return DirectCast(GetValue(RelativeAngle_Property), Boolean)
    End Get
    Set(ByVal value As Boolean)
      SetValue(RelativeAngle_Property, value)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("RelativeAngle"))
    End Set
  End Property

  ''' <summary>
  ''' IsConnected has no change callback. Its AffectsMeasure option makes WPF measure the window
  ''' again when it changes.
  ''' </summary>
  Public Property IsConnected() As Boolean
    Get
      Return DirectCast(GetValue(IsConnected_Property), Boolean)
    End Get
    Set(ByVal value As Boolean)
      SetValue(IsConnected_Property, value)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsConnected"))
    End Set
  End Property

  ''' <summary>
  ''' This is the only flag whose change alters the UI: through OnValueChanged it rewords the
  ''' CkTypeRotation tooltip.
  ''' </summary>
  Public Property IsPlumbingFixtures() As Boolean
    Get
      Return DirectCast(GetValue(IsPlumbingFixtures_Property), Boolean)
    End Get
    Set(ByVal value As Boolean)
      SetValue(IsPlumbingFixtures_Property, value)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsPlumbingFixtures"))
    End Set
  End Property

  Public Property ValueContraint() As Infragistics.Windows.Editors.ValueConstraint
    Get
      Return CType(GetValue(ValueContraint_Property), Infragistics.Windows.Editors.ValueConstraint)
    End Get
    Set(ByVal value As Infragistics.Windows.Editors.ValueConstraint)
      SetValue(ValueContraint_Property, value)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ValueContraint"))
    End Set
  End Property

  Public Property ElementCount() As Integer
    Get
      Return DirectCast(GetValue(ElementCount_Property), Integer)
    End Get
    Set(ByVal value As Integer)
      SetValue(ElementCount_Property, value)
      RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ElementCount"))
    End Set
  End Property

  Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

  ''' <summary>
  ''' Closing without setting DialogResult makes ShowDialog return False.
  ''' </summary>
  Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    Me.Close()
  End Sub

  Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
    ' A True DialogResult is the value ShowDialog returns to the caller.
    Me.DialogResult = True
    Me.Close()
  End Sub

  Private Sub CircularAngleSlider_ValuesChanged(ByVal sender As Object, ByVal e As EventArgs)
  End Sub

  Private Sub CircularAngleSlider_AngleChanged(ByVal sender As Object, ByVal Value As Double, ByVal HoldValue As Double?)
  End Sub

  Private Sub CircularAngleSlider_AngleValidate(ByVal sender As Object, ByVal Value As Double, ByVal HoldValue As Double?)
  End Sub
End Class

End Namespace
