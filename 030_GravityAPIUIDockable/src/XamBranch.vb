' A WPF user control that edits one branch: a K coefficient bounded by K_Min and K_Max, a
' diameter, a union type, an index and a connection flag, all held as dependency properties.
' Several CLR setters also update child controls (Chp_K, Cb_Diameter, Btn_Reset_K) and raise
' PropertyChanged. WPF bindings call SetValue directly, so that extra setter logic runs only when
' code assigns through the property. Edits made in the child editors raise ValuesChanged instead.
' UnionItem and DiameterItem hold title/value pairs. ConstraintConverter builds an editor
' ValueConstraint from two bound values.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.WIN.Common.Enumeration
Imports System.Windows.Data
Imports Gravity.WIN.Common.ComboBox
Imports Infragistics.Windows.Editors
Imports Infragistics.Windows.Editors.Events

Public Class XamBranch
    Inherits System.Windows.Controls.UserControl
    Implements INotifyPropertyChanged

    Public Event ValuesChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Defaults to 0.0 and flags AffectsMeasure, so a change triggers a layout measure pass. The
    ''' validate callback rejects any value that is not a Double before coercion runs.
    ''' </summary>
    Public Shared ReadOnly K_Value_Property As DependencyProperty =
   DependencyProperty.Register("K_Value",
                                GetType(Double),
                                GetType(XamBranch),
                                New FrameworkPropertyMetadata(0.0, FrameworkPropertyMetadataOptions.AffectsMeasure,
                                                              AddressOf OnValueChanged,
                                                              AddressOf OnCoerceValueProperty),
                                AddressOf OnValidateValueProperty)

    ''' <summary>
    ''' Registered without metadata, so the default is 0.0. OnCoerceValueProperty does not clamp
    ''' K_Value to this bound.
    ''' </summary>
    Public Shared ReadOnly K_Min_Property As DependencyProperty =
    DependencyProperty.Register("K_Min",
                                 GetType(Double),
                                 GetType(XamBranch))

    ''' <summary>
    ''' Registered without metadata, so the default is 0.0. The setter then leaves Chp_K disabled.
    ''' </summary>
    Public Shared ReadOnly K_Max_Property As DependencyProperty =
    DependencyProperty.Register("K_Max",
                                 GetType(Double),
                                 GetType(XamBranch))

    Public Shared ReadOnly X_Diameter_Property As DependencyProperty =
DependencyProperty.Register("X_Diameter",
                             GetType(Double),
                             GetType(XamBranch))

    ''' <summary>
    ''' Registered without metadata, so this string property starts as Nothing.
    ''' </summary>
    Public Shared ReadOnly X_Diameter_Txt_Property As DependencyProperty =
DependencyProperty.Register("X_Diameter_Txt",
                         GetType(String),
                         GetType(XamBranch))

    Public Shared ReadOnly X_DefaultTypeUnion_Property As DependencyProperty =
    DependencyProperty.Register("X_DefaultTypeUnion",
                                 GetType(CsFittingParameterEnum.TypesUnion),
                                 GetType(XamBranch))


    Public Shared ReadOnly TypeUnion_SelectedIndex_Property As DependencyProperty =
    DependencyProperty.Register("TypeUnion_SelectedIndex",
                                 GetType(Integer),
                                 GetType(XamBranch),
                                 New PropertyMetadata(AddressOf OnValueChanged))

    Public Shared ReadOnly TypeUnion_SelectedValue_Property As DependencyProperty =
    DependencyProperty.Register("TypeUnion_SelectedValue",
                                 GetType(CsFittingParameterEnum.TypesUnion),
                                 GetType(XamBranch),
                                 New PropertyMetadata(AddressOf OnValueChanged))


    Public Shared ReadOnly Diameter_SelectedIndex_Property As DependencyProperty =
    DependencyProperty.Register("Diameter_SelectedIndex",
                                 GetType(Integer),
                                 GetType(XamBranch),
                                 New PropertyMetadata(AddressOf OnValueChanged))

    Public Shared ReadOnly Diameter_SelectedValue_Property As DependencyProperty =
    DependencyProperty.Register("Diameter_SelectedValue",
                                 GetType(Double),
                                 GetType(XamBranch),
                                 New PropertyMetadata(AddressOf OnValueChanged))

    Public Shared ReadOnly Index_Property As DependencyProperty =
    DependencyProperty.Register("Index",
                                 GetType(Integer),
                                 GetType(XamBranch))

    Public Shared ReadOnly IsConnected_Property As DependencyProperty =
   DependencyProperty.Register("IsConnected",
                                GetType(Boolean),
                                GetType(XamBranch))


    ''' <summary>
    ''' Private registration with a default of -1, reachable only through the CanBeCut wrapper in
    ''' this class.
    ''' </summary>
    Private Shared ReadOnly CanBeCut_Property As DependencyProperty =
    DependencyProperty.Register("CanBeCut",
                                GetType(Integer),
                                GetType(XamBranch),
                                            New PropertyMetadata(-1))

    ''' <summary>
    ''' The setters below pass the control's Name as the property name, so a listener gets the same
    ''' name whichever property changed.
    ''' </summary>
    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Private m_Index As Integer


    ''' <summary>
    ''' Read by the X_Diameter setter when it enables Cb_Diameter. Changing IsConnected afterwards
    ''' does not recompute that enabled state.
    ''' </summary>
    Public Property IsConnected As Boolean
        Get
            Return GetValue(IsConnected_Property)
        End Get

        Set(value As Boolean)
            SetValue(IsConnected_Property, value)
        End Set
    End Property

    Public Property Index As Integer
        Get
            Return GetValue(Index_Property)
        End Get

        Set(value As Integer)
            SetValue(Index_Property, value)
        End Set
    End Property

    ''' <summary>
    ''' The setter keeps the reset button's tooltip matched to what the next click will do (see
    ''' BtnResetK_Click).
    ''' </summary>
    Public Property K_Value As Double
        Get
            Return GetValue(K_Value_Property)
        End Get

        Set(value As Double)
            SetValue(K_Value_Property, value)
            ' At 0, the next reset click fills K with K_Max. At any other value, it clears K to 0.
            If value = 0 Then
                Btn_Reset_K.ToolTip = "Set valeur Max"
            Else
                Btn_Reset_K.ToolTip = "Reset"
            End If
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property


    Public Property K_Min As Double
        Get
            Return GetValue(K_Min_Property)
        End Get

        Set(value As Double)
            SetValue(K_Min_Property, value)
        End Set
    End Property


    Public Property K_Max As Double
        Get
            Return GetValue(K_Max_Property)
        End Get

        Set(value As Double)
            SetValue(K_Max_Property, value)
            ' The K editor is enabled only for a positive maximum. For example, K_Max = 0 disables
            ' it, and K_Max = 2.5 enables it.
            Chp_K.IsEnabled = value > 0

        End Set
    End Property


    Public Property X_Diameter As Double
        Get
            Return GetValue(X_Diameter_Property)
        End Get

        Set(value As Double)
            SetValue(X_Diameter_Property, value)
            ' Both conditions must hold. For example, X_Diameter = 20 with IsConnected = True
            ' disables the diameter list. X_Diameter = 0 disables it whatever the connection
            ' state.
            Cb_Diameter.IsEnabled = value > 0 And Not IsConnected

        End Set
    End Property


    Public Property X_Diameter_Txt As String
        Get
            Return GetValue(X_Diameter_Txt_Property)
        End Get

        Set(value As String)
            SetValue(X_Diameter_Txt_Property, value)

        End Set
    End Property


    Public Property TypeUnion_SelectedIndex As Integer
        Get
            Return GetValue(TypeUnion_SelectedIndex_Property)
        End Get

        Set(value As Integer)
            SetValue(TypeUnion_SelectedIndex_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property


    Public Property TypeUnion_SelectedValue As CsFittingParameterEnum.TypesUnion
        Get
            Return GetValue(TypeUnion_SelectedValue_Property)
        End Get

        Set(value As CsFittingParameterEnum.TypesUnion)
            SetValue(TypeUnion_SelectedValue_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property


    Public Property X_DefaultTypeUnion As CsFittingParameterEnum.TypesUnion
        Get
            Return GetValue(X_DefaultTypeUnion_Property)
        End Get

        Set(value As CsFittingParameterEnum.TypesUnion)
            SetValue(X_DefaultTypeUnion_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property


    Public Property Diameter_SelectedIndex As Integer
        Get
            Return GetValue(Diameter_SelectedIndex_Property)
        End Get

        Set(value As Integer)
            SetValue(Diameter_SelectedIndex_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property


    Public Property Diameter_SelectedValue As Double
        Get
            Return GetValue(Diameter_SelectedValue_Property)
        End Get

        Set(value As Double)
            SetValue(Diameter_SelectedValue_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property


    Public Property CanBeCut As Integer
        Get
            Return GetValue(CanBeCut_Property)
        End Get

        Set(value As Integer)
            SetValue(CanBeCut_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property

    Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

    End Sub

    ''' <summary>
    ''' Returns the incoming value unchanged, so K_Value is never clamped to K_Min or K_Max at the
    ''' property level.
    ''' </summary>
    Private Shared Function OnCoerceValueProperty(ByVal sender As DependencyObject, ByVal data As Object) As Object

        Return data

    End Function

    ''' <summary>
    ''' Only a boxed Double passes. Any other type makes SetValue throw an ArgumentException.
    ''' </summary>
    Private Shared Function OnValidateValueProperty(ByVal data As Object) As Boolean
        Return TypeOf data Is Double

    End Function


    ''' <summary>
    ''' User edits in Chp_K do not go through the K_Value setter, so the tooltip rule is repeated
    ''' here. CType maps a Nothing NewValue to 0, which selects the "Set valeur Max" text.
    ''' </summary>
    Private Sub Chp_K_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object)) Handles Chp_K.ValueChanged
        If CType(e.NewValue, Double) = 0 Then
            Btn_Reset_K.ToolTip = "Set valeur Max"
        Else
            Btn_Reset_K.ToolTip = "Reset"
        End If

        ' The editor, not this control, is passed as sender, so handlers see which child changed.
        RaiseEvent ValuesChanged(sender, New EventArgs)

    End Sub

    ''' <summary>
    ''' Raises the same ValuesChanged event as the K editor, so a listener has one event for every
    ''' user edit.
    ''' </summary>
    Private Sub Cb_Union_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Cb_Union.SelectionChanged
        RaiseEvent ValuesChanged(sender, New EventArgs)

    End Sub

    ''' <summary>
    ''' Toggles K between 0 and its maximum through the K_Value setter, so the tooltip and
    ''' PropertyChanged follow. For example, with K_Max = 10, K = 3.5 becomes 0, and a second click
    ''' gives 10.
    ''' </summary>
    Private Sub BtnResetK_Click(sender As Object, e As RoutedEventArgs)

        If K_Value = 0 Then
            K_Value = K_Max
        Else
            K_Value = 0
        End If

    End Sub
    ''' <summary>
    ''' Restores the default union type through the setter, which also raises PropertyChanged.
    ''' </summary>
    Private Sub BtnResetUnionType_Click(sender As Object, e As RoutedEventArgs)

        TypeUnion_SelectedValue = X_DefaultTypeUnion

    End Sub

End Class


''' <summary>
''' Pairs a display title with a union type value for a list of union choices.
''' </summary>
Public Class UnionItem
    Private m_Title As String
    Public Property Title As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property

    Private m_TypeUnion As CsFittingParameterEnum.TypesUnion
    Public Property TypeUnion As CsFittingParameterEnum.TypesUnion
        Get
            Return m_TypeUnion
        End Get
        Set(ByVal value As CsFittingParameterEnum.TypesUnion)
            m_TypeUnion = value
        End Set
    End Property


End Class


''' <summary>
''' Pairs display text with its numeric diameter for a list of diameter choices.
''' </summary>
Public Class DiameterItem
    Private m_DisplayMember As String
    Public Property DisplayMember As String
        Get
            Return m_DisplayMember
        End Get
        Set(ByVal value As String)
            m_DisplayMember = value
        End Set
    End Property

    Private m_Diameter As Double
    Public Property Diameter As Double
        Get
            Return m_Diameter
        End Get
        Set(ByVal value As Double)
            m_Diameter = value
        End Set
    End Property


End Class


''' <summary>
''' Multi-value converter that turns a (minimum, maximum) pair of bound values into a
''' ValueConstraint for an Infragistics editor.
''' </summary>
Public Class ConstraintConverter
    Implements System.Windows.Data.IMultiValueConverter
    Private Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert

        ' Exactly two inputs are required, minimum first. With any other count, Binding.DoNothing
        ' leaves the target's current value in place.
        If (values Is Nothing) OrElse (values.Length <> 2) Then
            Return Binding.DoNothing
        End If
        Dim constraint As ValueConstraint = New ValueConstraint()

        ' The bound objects are assigned as they are. For example, values {0.0, 10.0} give a
        ' constraint accepting 0 through 10, both ends included.
        constraint.MinInclusive = values(0)
        constraint.MaxInclusive = values(1)
        Return constraint

    End Function

    ''' <summary>
    ''' The conversion is one-way. Returning DoNothing pushes nothing back to the sources.
    ''' </summary>
    Private Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Return New Object() {Binding.DoNothing}
    End Function

End Class
