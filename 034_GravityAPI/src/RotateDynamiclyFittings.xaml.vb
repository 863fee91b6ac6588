' A WPF dialog that collects a rotation angle and connector choices for Revit elements, and turns
' user actions into requests instead of changing the model itself. The angle comes from a circular
' slider (drag, mouse wheel or eight preset points) or from a numeric editor. Dialog state is kept
' in dependency properties that share one change callback, which switches button visibility and
' tooltips. Every action goes through MakeRequest, which passes a request id to the
' RotateFittingRequest and disables the main panel until outside code calls WakeUp. Slider
' presets, the wheel and a changed editor value send a Rotate request automatically only when
' ConnectorRot is set and AbsoluAngle is True.
Option Compare Text

Imports entities = Autodesk.Revit.DB
Imports ui = Autodesk.Revit.UI
Imports uidb = Autodesk.Revit.UI.Selection
Imports System.Globalization
Imports System.Threading

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Shapes
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Media.Animation
Imports System.ComponentModel
Imports System.Windows.Shell
Imports System.Collections.Generic
Imports Infragistics.Windows.Editors
Imports Gravity.API.Common

#Region "RotateDynamiclyFitting dialog"
Partial Public Class RotateDynamiclyFittings
    Inherits Window
    Implements INotifyPropertyChanged


#Region "Private Field"

    ''' <summary>
    ''' True between left button down and up on the dial ellipse; Ellipse_MouseMove only moves the
    ''' slider while it is set, so moving the mouse without the button held changes nothing.
    ''' </summary>
    Private IsPressed As Boolean = False
    ''' <summary>
    ''' Canvas that drag positions are measured against; it stays Nothing until the first drag finds
    ''' one, and is then reused for every later drag.
    ''' </summary>
    Private TemplateCanvas As Canvas = Nothing
    ''' <summary>
    ''' Backing field for Request; MakeRequest calls Make on it, so the constructor fills it before
    ''' any button can be clicked.
    ''' </summary>
    Private _Request As RotateFittingRequest
    ''' <summary>
    ''' Editor value captured when numeric editing starts and sent with AngleValidate, so a handler
    ''' gets both the old and the new angle; it is separate from the HoldAngleValue dependency
    ''' property.
    ''' </summary>
    Private _HoldValue As Double

#End Region

#Region "Constructor"

    Public Sub New()
        InitializeComponent()
        ' Checked in ChpAngle_EditModeEnded to decide whether AngleValidate is raised, so any
        ' angle from -360 to 360 inclusive counts as valid.
        ValueContraint = New ValueConstraint With {.MinInclusive = -360, .MaxInclusive = 360}
        ' Starts with an empty list so callers can add ids at once without checking for Nothing.
        ElementsIds = New List(Of entities.ElementId)
        Dim CultureUI As CultureInfo = Thread.CurrentThread.CurrentUICulture
        ' A culture object can be read-only, and setting NumberFormat on a read-only one throws
        ' InvalidOperationException, so the separators are only changed when the object is
        ' writable.
        If Not CultureUI.IsReadOnly Then
            CultureUI.NumberFormat.NumberDecimalSeparator = "."
            CultureUI.NumberFormat.NumberGroupSeparator = ","
        End If
        ' Default request so MakeRequest works even if the caller never assigns Request.
        Request = New RotateFittingRequest()
    End Sub

    ''' <summary>
    ''' Reads culture names from settings, and an empty name leaves the thread culture unchanged. An
    ''' unknown name makes the CultureInfo constructor throw CultureNotFoundException. WPF throws if
    ''' LanguageProperty metadata is overridden twice for FrameworkElement, so this may run at most
    ''' once per process.
    ''' </summary>
    Private Sub InitializeCultures()
        If Not String.IsNullOrEmpty(My.Settings.Default.Culture) Then
            Thread.CurrentThread.CurrentCulture = New CultureInfo(My.Settings.Default.Culture)
        End If
        If Not String.IsNullOrEmpty(My.Settings.Default.UICulture) Then
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(My.Settings.Default.UICulture)
        End If
        FrameworkElement.LanguageProperty.OverrideMetadata(GetType(FrameworkElement), New FrameworkPropertyMetadata(System.Windows.Markup.XmlLanguage.GetLanguage(CultureInfo.CurrentCulture.Name)))
    End Sub

#End Region


#Region "Public Properties"

    ''' <summary>
    ''' Each wrapper below raises PropertyChanged only when code assigns through it; a binding or a
    ''' direct SetValue on the dependency property skips the wrapper and raises nothing here.
    ''' </summary>
    Public Overloads Property Canceled As Boolean
        Set(ByVal value As Boolean)
            Me.SetValue(Canceled_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Canceled"))
        End Set
        Get
            Return DirectCast(Me.GetValue(Canceled_Property), Boolean)
        End Get
    End Property

    Public Overloads Property ImageSource As String
        Set(ByVal value As String)
            Me.SetValue(ImageSource_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ImageSource"))
        End Set
        Get
            Return DirectCast(Me.GetValue(ImageSource_Property), String)
        End Get
    End Property

    Public Overloads Property DirAssembly As String
        Set(ByVal value As String)
            Me.SetValue(DirAssembly_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DirAssembly"))
        End Set
        Get
            Return DirectCast(Me.GetValue(DirAssembly_Property), String)
        End Get
    End Property

    ''' <summary>
    ''' The stored value has passed OnCoerceAngleValueProperty, so assigning -90 and reading back
    ''' gives 270.
    ''' </summary>
    Public Overloads Property AngleValue As Double
        Set(ByVal value As Double)
            Me.SetValue(AngleValue_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AngleValue"))
        End Set
        Get
            Return DirectCast(Me.GetValue(AngleValue_Property), Double)
        End Get
    End Property

    ''' <summary>
    ''' Restored by CkTypeRotation_Unchecked, where 0 is taken to mean that no angle was saved.
    ''' </summary>
    Public Overloads Property HoldAngleValue As Double
        Set(ByVal value As Double)
            Me.SetValue(HoldAngleValue_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("HoldAngleValue"))
        End Set
        Get
            Return DirectCast(Me.GetValue(HoldAngleValue_Property), Double)
        End Get
    End Property

    Public Overloads Property AbsoluAngle As Boolean
        Set(ByVal value As Boolean)
            Me.SetValue(AbsoluAngle_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("AbsoluAngle"))
        End Set
        Get
            Return DirectCast(Me.GetValue(AbsoluAngle_Property), Boolean)
        End Get
    End Property

    Public Overloads Property IsConnected As Boolean
        Set(ByVal value As Boolean)
            Me.SetValue(IsConnected_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsConnected"))
        End Set
        Get
            Return DirectCast(Me.GetValue(IsConnected_Property), Boolean)
        End Get
    End Property

    Public Overloads Property ElementInSelection As Boolean
        Set(ByVal value As Boolean)
            Me.SetValue(ElementInSelection_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ElementInSelection"))
        End Set
        Get
            Return DirectCast(Me.GetValue(ElementInSelection_Property), Boolean)
        End Get
    End Property

    Public Overloads Property OnlyRelatifAngle As Boolean
        Set(ByVal value As Boolean)
            Me.SetValue(OnlyRelatifAngle_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("OnlyRelatifAngle"))
        End Set
        Get
            Return DirectCast(Me.GetValue(OnlyRelatifAngle_Property), Boolean)
        End Get
    End Property

    Public Overloads Property IsPlumbingFixtures As Boolean
        Set(ByVal value As Boolean)
            Me.SetValue(IsPlumbingFixtures_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("IsPlumbingFixtures"))
        End Set
        Get
            Return DirectCast(Me.GetValue(IsPlumbingFixtures_Property), Boolean)
        End Get
    End Property

    Public Overloads Property ValueContraint As ValueConstraint
        Set(ByVal value As ValueConstraint)
            Me.SetValue(ValueContraint_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ValueContraint"))
        End Set
        Get
            Return DirectCast(Me.GetValue(ValueContraint_Property), ValueConstraint)
        End Get
    End Property

    Public Overloads Property ElementCount As Integer
        Set(ByVal value As Integer)
            Me.SetValue(ElementCount_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ElementCount"))
        End Set
        Get
            Return DirectCast(Me.GetValue(ElementCount_Property), Integer)
        End Get
    End Property


    ''' <summary>
    ''' The dependency property tracks the list reference only: adding ids to the current list fires
    ''' no change callback or PropertyChanged, but assigning a new list does.
    ''' </summary>
    Public Overloads Property ElementsIds As List(Of entities.ElementId)
        Set(ByVal value As List(Of entities.ElementId))
            Me.SetValue(ElementsIds_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ElementsIds"))
        End Set
        Get
            Return DirectCast(Me.GetValue(ElementsIds_Property), List(Of entities.ElementId))
        End Get
    End Property
    
    ''' <summary>
    ''' Both connectors are needed by CkTypeRotation_Checked; ConnectorRot alone, with AbsoluAngle,
    ''' gates MakeRequestCondition.
    ''' </summary>
    Public Overloads Property ConnectorRot As entities.Connector
        Set(ByVal value As entities.Connector)
            Me.SetValue(ConnectorRot_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ConnectorRot"))
        End Set
        Get
            Return DirectCast(Me.GetValue(ConnectorRot_Property), entities.Connector)
        End Get
    End Property
    
    Public Overloads Property ConnectorRef As entities.Connector
        Set(ByVal value As entities.Connector)
            Me.SetValue(ConnectorRef_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ConnectorRef"))
        End Set
        Get
            Return DirectCast(Me.GetValue(ConnectorRef_Property), entities.Connector)
        End Get
    End Property
   
    Public Overloads Property ButtonPickVisibility As Visibility
        Set(ByVal value As Visibility)
            Me.SetValue(ButtonPickVisibility_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ButtonPickVisibility"))
        End Set
        Get
            Return DirectCast(GetValue(ButtonPickVisibility_Property), Visibility)
        End Get
    End Property

    ''' <summary>
    ''' Plain CLR property over _HoldValue with no notification, unlike the dependency properties
    ''' above.
    ''' </summary>
    Public Property HoldValue() As Double
        Get
            Return Me._HoldValue
        End Get
        Set
            Me._HoldValue = Value
        End Set
    End Property


#End Region

#Region "PropertyChanged"

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged


#End Region

#Region "CustomRouted"

    Public Event ValuesChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

#End Region

#Region "Properties Changed CallBacks"

    ' Dependency property changed handler
    Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        Dim oldValue As Object = e.OldValue
        ' The cast holds because every property that uses this callback is registered with
        ' RotateDynamiclyFittings as its owner.
        Dim control As RotateDynamiclyFittings = DirectCast(source, RotateDynamiclyFittings)

        Dim properyStr As String = e.Property.Name
        ' Dispatch is by registered name; Option Compare Text makes the match case-insensitive,
        ' and names without a case fall to Case Else and do nothing.
        Select Case properyStr

            Case "AngleValue"

            Case "AbsoluAngle"

            Case "ElementCount"
                ' For example ElementCount 3 shows both pick controls, while 0 or a negative count
                ' hides them; Hidden keeps their layout space, unlike Collapsed.
                If CInt(e.NewValue) > 0 Then
                    control.ButtonPickVisibility = Visibility.Visible
                    control.BtnSelectRotConnector.Visibility = Visibility.Visible
                Else
                    control.ButtonPickVisibility = Visibility.Hidden
                    control.BtnSelectRotConnector.Visibility = Visibility.Hidden
                End If
            Case "Connector"
                If control.ElementCount > 0 And e.NewValue IsNot Nothing Then
                    control.ButtonPickVisibility = Visibility.Hidden
                    control.BtnSelectRotConnector.Visibility = Visibility.Hidden
                Else
                    control.ButtonPickVisibility = Visibility.Visible
                    control.BtnSelectRotConnector.Visibility = Visibility.Visible
                End If

            Case "IsPlumbingFixtures"
                ' The tooltip text depends on whether the element is a plumbing fixture;
                ' OnValidateIsPlumbingFixturesProperty has already ensured the value is a Boolean.
                If CBool(e.NewValue) Then

                    control.CkTypeRotation.ToolTip = "Rotation d'un élément (Angle de rotation Relatif) ou (Angle de rotation Absolu)..."
                Else
                    control.CkTypeRotation.ToolTip = "Rotation par rapport un élément connecté (Angle de rotation Relatif) ou pas (Angle de rotation Absolu)..."
                End If
            Case Else
        End Select

    End Sub


#Region " CoerceValue Callbacks "

    ''' <summary>
    ''' Adds 360 once to a negative angle: -90 becomes 270 and -360 becomes 0, while 0 to 360 pass
    ''' unchanged, so 360 stays 360. This runs before the value is stored and before OnValueChanged
    ''' sees it.
    ''' </summary>
    Private Shared Function OnCoerceAngleValueProperty(ByVal sender As DependencyObject, ByVal data As Object) As Object

        If CDbl(data) < 0 Then
            data = CDbl(360) + CDbl(data)
        End If

        Return data
    End Function


    ''' <summary>
    ''' Returns the value unchanged; it only fills the coerce slot of the AbsoluAngle metadata.
    ''' </summary>
    Private Shared Function OnCoerceTypeAngleValueProperty(ByVal sender As DependencyObject, ByVal data As Object) As Object

        Return data
    End Function

    Private Shared Function OnCoerceIsPlumbingFixturesProperty(d As DependencyObject, data As Object) As Object

        Return data
    End Function

#End Region

#Region " ValidateValue Callbacks "

    ''' <summary>
    ''' WPF runs this on every set and on the default value; a False result makes SetValue throw
    ''' ArgumentException, so a boxed Integer 90 is rejected while 90.0 is accepted.
    ''' </summary>
    Private Shared Function OnValidateAngleValueProperty(ByVal data As Object) As Boolean
        Return TypeOf data Is Double
    End Function

    Private Shared Function OnValidateTypeAngleValueProperty(ByVal data As Object) As Boolean
        Return TypeOf data Is Boolean
    End Function

    Private Shared Function OnValidateIsPlumbingFixturesProperty(data As Object) As Boolean
        Return TypeOf data Is Boolean
    End Function

#End Region

#End Region

#Region "Event commands Value_Changed"

    ''' <summary>
    ''' The default is given as CDbl(0) because a default whose type does not match Double would
    ''' fail the validate callback when the property is registered; AffectsMeasure asks for a new
    ''' layout pass on each change.
    ''' </summary>
    Public Shared ReadOnly AngleValue_Property As DependencyProperty =
      DependencyProperty.Register("AngleValue", GetType(Double), GetType(RotateDynamiclyFittings),
                                  New FrameworkPropertyMetadata(CDbl(0), FrameworkPropertyMetadataOptions.AffectsMeasure, New PropertyChangedCallback(AddressOf OnValueChanged), New CoerceValueCallback(AddressOf OnCoerceAngleValueProperty)), New ValidateValueCallback(AddressOf OnValidateAngleValueProperty))

    ''' <summary>
    ''' With no default given, WPF uses 0.0 for Double, so until HoldAngleValue is set, unchecking
    ''' CkTypeRotation falls back to 1.5.
    ''' </summary>
    Private Shared ReadOnly HoldAngleValue_Property As DependencyProperty =
      DependencyProperty.Register("HoldAngleValue", GetType(Double), GetType(RotateDynamiclyFittings),
                                  New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    Public Shared ReadOnly AbsoluAngle_Property As DependencyProperty =
      DependencyProperty.Register("AbsoluAngle", GetType(Boolean), GetType(RotateDynamiclyFittings),
                                  New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.AffectsMeasure, New PropertyChangedCallback(AddressOf OnValueChanged), New CoerceValueCallback(AddressOf OnCoerceTypeAngleValueProperty)), New ValidateValueCallback(AddressOf OnValidateTypeAngleValueProperty))

    ''' <summary>
    ''' This property and the two that follow have no callbacks, so a change reaches only bindings
    ''' and, through the wrapper, PropertyChanged.
    ''' </summary>
    Public Shared ReadOnly IsConnected_Property As DependencyProperty =
      DependencyProperty.Register("IsConnected", GetType(Boolean), GetType(RotateDynamiclyFittings),
                                  New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.AffectsMeasure))

    Public Shared ReadOnly OnlyRelatifAngle_Property As DependencyProperty =
      DependencyProperty.Register("OnlyRelatifAngle", GetType(Boolean), GetType(RotateDynamiclyFittings),
                                  New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.AffectsMeasure))

    Public Shared ReadOnly ElementInSelection_Property As DependencyProperty =
      DependencyProperty.Register("ElementInSelection", GetType(Boolean), GetType(RotateDynamiclyFittings),
                                  New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.AffectsMeasure))

    Public Shared ReadOnly IsPlumbingFixtures_Property As DependencyProperty =
      DependencyProperty.Register("IsPlumbingFixtures", GetType(Boolean), GetType(RotateDynamiclyFittings),
                                  New FrameworkPropertyMetadata(False, FrameworkPropertyMetadataOptions.AffectsMeasure, New PropertyChangedCallback(AddressOf OnValueChanged), New CoerceValueCallback(AddressOf OnCoerceIsPlumbingFixturesProperty)), New ValidateValueCallback(AddressOf OnValidateIsPlumbingFixturesProperty))

    Public Shared ReadOnly ValueContraint_Property As DependencyProperty =
 DependencyProperty.Register("ValueContraint", GetType(ValueConstraint), GetType(RotateDynamiclyFittings),
                             New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))


    ''' <summary>
    ''' WPF does not run the change callback for the default value 0, so the pick controls keep
    ''' their XAML visibility until ElementCount is first set.
    ''' </summary>
    Public Shared ReadOnly ElementCount_Property As DependencyProperty =
DependencyProperty.Register("ElementCount", GetType(Integer), GetType(RotateDynamiclyFittings),
                            New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))
   
    Public Shared ReadOnly ElementsIds_Property As DependencyProperty =
   DependencyProperty.Register("ElementsIds", GetType(List(Of entities.ElementId)), GetType(RotateDynamiclyFittings),
                               New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    Public Shared ReadOnly ConnectorRot_Property As DependencyProperty =
   DependencyProperty.Register("ConnectorRot", GetType(entities.Connector), GetType(RotateDynamiclyFittings),
                               New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))
  
    Public Shared ReadOnly ConnectorRef_Property As DependencyProperty =
   DependencyProperty.Register("ConnectorRef", GetType(entities.Connector), GetType(RotateDynamiclyFittings),
                               New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))
 
    ''' <summary>
    ''' Visibility.Visible is the enum default, so this starts Visible until Window_Loaded or
    ''' Window_Activated hides it.
    ''' </summary>
    Private Shared ReadOnly ButtonPickVisibility_Property As DependencyProperty =
DependencyProperty.Register("ButtonPickVisibility", GetType(Visibility), GetType(RotateDynamiclyFittings),
                            New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    Private Shared ReadOnly DirAssembly_Property As DependencyProperty =
      DependencyProperty.Register("DirAssembly", GetType(String), GetType(RotateDynamiclyFittings),
                                  New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    Private Shared ReadOnly ImageSource_Property As DependencyProperty =
DependencyProperty.Register("ImageSource", GetType(String), GetType(RotateDynamiclyFittings),
                            New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))


    ''' <summary>
    ''' Canceled has no case in OnValueChanged, so setting it does nothing beyond storing the value
    ''' and notifying.
    ''' </summary>
    Private Shared ReadOnly Canceled_Property As DependencyProperty =
           DependencyProperty.Register("Canceled", GetType(Boolean), GetType(RotateDynamiclyFittings),
                                       New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))


#End Region

#Region "Custom Events"

    ''' <summary>
    ''' HoldValue is nullable, and a plain Double such as _HoldValue converts to it implicitly when
    ''' the event is raised.
    ''' </summary>
    Public Delegate Sub AngleChangedEventHandler(ByVal sender As Object, ByVal Value As Double, HoldValue As Double?)
    Public Delegate Sub AngleValidateEventHandler(ByVal sender As Object, ByVal NewValue As Double, HoldValue As Double?)

    Public Event AngleChanged As AngleChangedEventHandler
    ''' <summary>
    ''' Raised from ChpAngle_EditModeEnded, carrying the new angle and the angle held when editing
    ''' began.
    ''' </summary>
    Public Event AngleValidate As AngleChangedEventHandler

#End Region

#Region "Event MouseMove"

    ''' <summary>
    ''' Each wheel notch moves the angle by 5 degrees, up for a positive delta and down otherwise,
    ''' and then may send a Rotate request through MakeRequestCondition.
    ''' </summary>
    Private Sub Slider_MouseWheel(sender As Object, e As MouseWheelEventArgs)
        Dim NewAngle As Double = CircularAngle.Value
        If e.Delta > 0 Then
            NewAngle = NewAngle + 5
        Else
            NewAngle = NewAngle - 5
        End If

        ' Wrap-around: 358 + 5 = 363 becomes 0 and 2 - 5 = -3 becomes 355, while 355 + 5 = 360 is
        ' kept as 360.
        If NewAngle > 360 Then
            NewAngle = 0
        End If
        If NewAngle < 0 Then
            NewAngle = 355
        End If
        CircularAngle.Value = NewAngle
        MakeRequestCondition()
    End Sub

    Private Sub Ellipse_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
        IsPressed = True
    End Sub

    Private Sub Ellipse_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        IsPressed = False
    End Sub

    ''' <summary>
    ''' Dragging moves the slider but never calls MakeRequestCondition, so a dragged angle is sent
    ''' only by a later Rotate click or another trigger.
    ''' </summary>
    Private Sub Ellipse_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If IsPressed Then
            If TemplateCanvas Is Nothing Then
                ' FindParent climbs up from the element that raised the event; if there is no
                ' Canvas above it, the drag is ignored.
                TemplateCanvas = MyHelper.FindParent(Of Canvas)(TryCast(e.Source, FrameworkElement))
                If TemplateCanvas Is Nothing Then Return
            End If

            ' Get the current location
            Dim clickPoint As Point = e.GetPosition(TemplateCanvas)

            ' GetAngleR turns the point into radians, and the next line scales it to the slider
            ' range: with a range of 0 to 360, π/2 radians gives (360 × π/2) / 2π = 90.
            Dim radian As Double = MyHelper.GetAngleR(clickPoint, 75)

            ' Convert to degrees (that's how the slider value works).
            CircularAngle.Value = ((CircularAngle.Maximum - CircularAngle.Minimum) * radian) / (2 * Math.PI)

        End If

    End Sub
   
    Private Sub Value_Changed(ByVal sender As Object, ByVal e As RoutedPropertyChangedEventArgs(Of Object))

    End Sub

    ''' <summary>
    ''' Each preset ellipse here and below sets a fixed multiple of 45 degrees and then goes through
    ''' the same MakeRequestCondition check as the mouse wheel.
    ''' </summary>
    Private Sub Ellipse_0_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 0
        MakeRequestCondition()
    End Sub


    Private Sub Ellipse_45_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 45
        MakeRequestCondition()
    End Sub

    Private Sub Ellipse_90_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 90
        MakeRequestCondition()
    End Sub

    Private Sub Ellipse_135_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 135
        MakeRequestCondition()
    End Sub

    Private Sub Ellipse_180_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 180
        MakeRequestCondition()
    End Sub

    Private Sub Ellipse_225_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 225
        MakeRequestCondition()
    End Sub

    Private Sub Ellipse_270_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 270
        MakeRequestCondition()
    End Sub

    Private Sub Ellipse_315_MouseDown(sender As Object, e As MouseButtonEventArgs)
        CircularAngle.Value = 315
        MakeRequestCondition()
    End Sub

#End Region

#Region "Event Chp"

    ''' <summary>
    ''' AngleValidate is raised only when ValueContraint accepts the editor value as a Double in the
    ''' -360 to 360 range; otherwise the edit ends silently.
    ''' </summary>
    Private Sub ChpAngle_EditModeEnded(sender As Object, e As Infragistics.Windows.Editors.Events.EditModeEndedEventArgs)
        Dim ValueData = (TryCast(sender, XamNumericEditor)).Value
        If ValueContraint.Validate(ValueData, Type.GetType("System.Double")) Then
            RaiseEvent AngleValidate(Me, CDbl(ValueData), _HoldValue)

        End If

    End Sub

    ''' <summary>
    ''' Runs before the edit closes; an out-of-range value cancels the closing and shows an error
    ''' box, so the user must correct it before leaving the editor.
    ''' </summary>
    Private Sub ChpAngle_EditModeEnding(sender As Object, e As Infragistics.Windows.Editors.Events.EditModeEndingEventArgs)
        Dim ValueData = (TryCast(sender, XamNumericEditor)).Value

        ' Built on each call with the same -360 to 360 bounds as ValueContraint, so both checks
        ' agree on the range.
        Dim Rule As New MinMaxValidationRule With {.Wrapper = New Wrapper With {.Min = -360, .Max = 360}}

        If Not Rule.Validate(ValueData, CultureInfo.CurrentCulture).IsValid Then
            e.Cancel = True
            MessageBox.Show("Valeur non Valide !.", "VALIDATION ERREUR", MessageBoxButton.OK, MessageBoxImage.Error)
        End If

    End Sub

    Private Sub ChpAngle_EditModeStarted(sender As Object, e As Infragistics.Windows.Editors.Events.EditModeStartedEventArgs)
        ' CDbl turns an empty editor value (Nothing) into 0, so an edit started on a blank field
        ' holds 0.
        _HoldValue = CDbl((TryCast(e.OriginalSource, XamNumericEditor)).Value)

    End Sub

#End Region

#Region "Event Clic"

    Private Sub BtnExit_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each click handler maps to one request id and, through MakeRequest, leaves the panel
    ''' disabled until WakeUp.
    ''' </summary>
    Private Sub BtnRotate_Click(sender As Object, e As RoutedEventArgs)
        MakeRequest(RequestId_RotateFittings.Rotate)
    End Sub

    Private Sub BtnSelectRotConnector_Click(sender As Object, e As RoutedEventArgs)
        MakeRequest(RequestId_RotateFittings.SelectRotation)
    End Sub

    Private Sub BtnSelectRefConnector_Click(sender As Object, e As RoutedEventArgs)
        MakeRequest(RequestId_RotateFittings.SelectReference)
    End Sub
    Private Sub BtnSelectElements_Click(sender As Object, e As RoutedEventArgs)
        MakeRequest(RequestId_RotateFittings.SelectElements)
    End Sub
#End Region

    ''' <summary>
    ''' Only a value that differs from the editor's original value can trigger a request, so tabbing
    ''' through the field without editing sends nothing.
    ''' </summary>
    Private Sub ChpAngle_LostFocus(sender As Object, e As RoutedEventArgs)
        Dim Chp As XamNumericEditor = DirectCast(sender, XamNumericEditor)
        If Not Chp.OriginalValue.Equals(Chp.Value) Then
            MakeRequestCondition()

        End If
    End Sub

    Private Sub CkTypeRotation_Checked(sender As Object, e As RoutedEventArgs)
        If ConnectorRot IsNot Nothing And ConnectorRef IsNot Nothing Then
            ' XYZ.AngleTo returns an unsigned angle between the two Y axes in radians; AdjustAngle
            ' also receives both axes and the negated reference Z axis, and its result is
            ' converted to degrees before it is assigned to AngleValue.
            Dim angle As Double = ConnectorRot.CoordinateSystem.BasisY.AngleTo(ConnectorRef.CoordinateSystem.BasisY)

            AngleValue = (CsGeometrieUtils.AdjustAngle(angle, ConnectorRot.CoordinateSystem.BasisY, ConnectorRef.CoordinateSystem.BasisY, ConnectorRef.CoordinateSystem.BasisZ.Negate).ToDegrees(4))
        End If

    End Sub

    Private Sub CkTypeRotation_Unchecked(sender As Object, e As RoutedEventArgs)
        ' For example, a HoldAngleValue of 30 restores 30, while 0 gives the fallback 1.5.
        If HoldAngleValue = 0 Then
            AngleValue = 1.5
        Else
            AngleValue = HoldAngleValue
        End If

    End Sub

#Region "MakeRequestCondition"


    ''' <summary>
    ''' Replacing Request sends every later MakeRequest call to the new object.
    ''' </summary>
    Public Property Request As RotateFittingRequest
        Set(ByVal value As RotateFittingRequest)
            _Request = value
        End Set
        Get
            Return _Request
        End Get
    End Property

    ''' <summary>
    ''' The request is recorded first and the panel is then disabled; it stays disabled until
    ''' WakeUp, because nothing else in this class re-enables it.
    ''' </summary>
    Private Sub MakeRequest(ByVal request As RequestId_RotateFittings)
        _Request.Make(request)
        DozeOff()
    End Sub

    Private Sub MakeRequestCondition()
        ' Without a rotation connector or with AbsoluAngle False, no request is sent, and the
        ' angle waits for an explicit Rotate click.
        If ConnectorRot IsNot Nothing And AbsoluAngle Then
            MakeRequest(RequestId_RotateFittings.Rotate)
        End If

    End Sub

    Private Sub DozeOff()
        EnableCommands(False)
    End Sub

    ''' <summary>
    ''' The only path that re-enables the panel, so whatever handles a request must call it when
    ''' done, or the dialog stays unusable.
    ''' </summary>
    Public Sub WakeUp()
        EnableCommands(True)
    End Sub

    Private Sub EnableCommands(ByVal status As Boolean)
        ' MainWindow is an element of this window; IsEnabled passes down to its children, so they
        ' stop taking input while the window itself stays open.
        Me.MainWindow.IsEnabled = status
    End Sub

#End Region

#Region "Init"

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' Starts hidden whatever ElementCount holds, because the default ElementCount of 0 never
        ' runs the change callback.
        ButtonPickVisibility = Visibility.Hidden
        Try

            ' Loading the packed images can throw if a resource is missing; the Catch below
            ' swallows every exception so that loading the window always finishes.
            Dim bi3 As New BitmapImage(New Uri("pack://application:,,,/Gravity.API;component/Images/Rotate.png"))
            Dim bi As New BitmapImage(New Uri("pack://application:,,,/Gravity.API;component/Images/3d_Rotation_32x32.png"))
            ' Path.Combine throws ArgumentNullException when DirAssembly is Nothing; the exception
            ' is caught and ImageSource stays unset.
            ImageSource = "file:///" & System.IO.Path.Combine(DirAssembly, "Images\3d_Rotation_32x32.png")
        Catch ex As Exception
        End Try

        ' Shifts the window right by one and a half widths: with Left 100 and Width 400, it
        ' becomes 100 + 400 + 200 = 700. It sits after the Try, so it runs even when image loading
        ' fails.
        Me.Left = Me.Left + Me.Width + (Me.Width / 2)
    End Sub

    Private Sub Window_Activated(sender As Object, e As EventArgs)
        ' Hidden again on each activation, so returning to the dialog after picking in the model
        ' hides the button once more.
        ButtonPickVisibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Lets outside code tell whether this instance has closed; WPF will not show a closed window
    ''' again, so a closed dialog must be replaced by a new one.
    ''' </summary>
    Private m_IsClosed As Boolean = False
    Public ReadOnly Property IsClosed As Boolean
        Get
            Return m_IsClosed
        End Get
    End Property

    Protected Overrides Sub OnClosed(e As EventArgs)
        ' Set before the base call, which raises Closed, so Closed handlers already see IsClosed
        ' as True.
        m_IsClosed = True
        MyBase.OnClosed(e)
    End Sub

#End Region


End Class
#End Region
