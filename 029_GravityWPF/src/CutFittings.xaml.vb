' Code-behind for a WPF dialog where the user picks a new inter-axis value between a minimum and a
' maximum held in a view model that raises change notifications. The constructor creates the view
' model, makes it the DataContext and gives both numeric editors a culture with fixed separators.
' Loading places the window beside its owner and shows a range prompt. Editor changes switch the
' status text between the prompt and an invalid-value message, and the Min and Max buttons copy a
' bound into NewInterAxis.
Option Explicit On
Imports System.ComponentModel
Imports System.Globalization
Imports Microsoft.Win32

Imports Infragistics.Windows.Editors

Namespace Gravity.WPF
Public Class CutFittings
    ''' <summary>
    ''' Serves as the DataContext, so bindings and every status message go through this instance.
    ''' </summary>
    Private m_ObjProperties As InterAxisFittingsVm
    Private Const quote As String = """"

    Private Const REG_KEY_ASSIGN_XPARAMETERS As String = "ASSIGN XPARAMETERS"
    Sub New()
        InitializeComponent()

        ' Must be created before DataContext is set, because ObjProperties only returns this
        ' field.
        m_ObjProperties = New InterAxisFittingsVm
        DataContext = ObjProperties
        GetRegValues()

        ' Copies the current UI culture and changes only its separators, so both editors read and
        ' show decimals with "." and grouping with an apostrophe whatever the user's culture uses.
        Dim cultureInfo As New CultureInfo(CultureInfo.CurrentUICulture.Name)
        cultureInfo.NumberFormat.NumberDecimalSeparator = "."
        cultureInfo.NumberFormat.NumberGroupSeparator = "'"

        ChpInterAxis.FormatProvider = cultureInfo
        ChpNewInterAxis.FormatProvider = cultureInfo
    End Sub
    Private Sub PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)

    End Sub

    Public ReadOnly Property ObjProperties() As InterAxisFittingsVm
        Get
            Return m_ObjProperties
        End Get
    End Property


    Private Enum MessageStatus
        None = 0
        ValidValue = 1
        InValidValue = 2
    End Enum

    Private Sub SetRegValues()
        With ObjProperties

        End With
    End Sub

    Private Sub GetRegValues()
        With ObjProperties

        End With
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' Puts the window against the owner's right edge with the tops aligned. For example, an
        ' owner at Left 100 with Width 400 gives Left 500. Without an owner the position is left
        ' alone.
        If Me.Owner IsNot Nothing Then
            Me.Left = Me.Owner.Left + Me.Owner.Width
            Me.Top = Me.Owner.Top
        End If
        AddHandler m_ObjProperties.PropertyChanged, AddressOf PropertyChanged

        ' The first prompt reads MinInterAxis and MaxInterAxis as they are when the window loads.
        SetStatus(MessageStatus.ValidValue)
    End Sub

    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        ' In a window opened with ShowDialog, setting DialogResult closes it and makes ShowDialog
        ' return True. Cancel leaves it unset, so ShowDialog returns False.
        DialogResult = True
        Close()
    End Sub

    Private Sub BtnDefault_click(sender As Object, e As RoutedEventArgs)

        SetDefaultValues()

    End Sub

    Private Sub BtnApply_click(sender As Object, e As RoutedEventArgs)

        SetRegValues()

    End Sub

    'Set defautls values
    Private Sub SetDefaultValues()
        With ObjProperties

        End With
    End Sub

    Private Sub Click_InterAxisMax(sender As Object, e As RoutedEventArgs)
        With ObjProperties

            ' Goes through the property setter, so the bound editor receives the change
            ' notification.
            .NewInterAxis = .MaxInterAxis
        End With
    End Sub

    Private Sub Click_InterAxisMin(sender As Object, e As RoutedEventArgs)
        With ObjProperties

            .NewInterAxis = .MinInterAxis
        End With
    End Sub

    Private Sub ChpNewInterAxis_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object))
        ' Changes raised before the window has loaded are ignored, so the status is first set by
        ' Window_Loaded.
        If Me.IsLoaded Then
            ' Assumes the sender is a XamNumericEditor; any other sender makes the cast throw.
            If CType(sender, Infragistics.Windows.Editors.XamNumericEditor).IsValueValid Then
                SetStatus(MessageStatus.ValidValue)
            Else
                SetStatus(MessageStatus.InValidValue)
            End If

        End If
    End Sub

    Private Sub SetStatus(MessStatus As MessageStatus)
        Select Case MessStatus
            Case MessageStatus.None
                m_ObjProperties.Status = "..."
            Case MessageStatus.ValidValue
                ' Uses the bounds' default ToString, so the culture set on the editors does not
                ' apply here. With Min 10 and Max 50 the text is "Encoder une valeur entre 10 et
                ' 50...".
                m_ObjProperties.Status = "Encoder une valeur entre " & m_ObjProperties.MinInterAxis.ToString & " et " & m_ObjProperties.MaxInterAxis.ToString & "..."
            Case MessageStatus.InValidValue
                m_ObjProperties.Status = "Valeur invalid..."
        End Select
    End Sub
End Class

''' <summary>
''' Each setter stores its value and then raises PropertyChanged, even when the value has not
''' changed.
''' </summary>
Public Class InterAxisFittingsVm
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Private m_Status As String


    Private m_InterAxis As Double
    Private m_NewInterAxis As Double
    Private m_MinInterAxis As Double
    Private m_MaxInterAxis As Double
    ''' <summary>
    ''' Each view model starts with its own new ValueConstraint.
    ''' </summary>
    Private m_ValueContraint As New Infragistics.Windows.Editors.ValueConstraint()

    Public Property InterAxis() As Double
        Get
            Return m_InterAxis
        End Get
        Set(value As Double)
            m_InterAxis = value
            OnPropertyChanged("InterAxis")
        End Set
    End Property

    Public Property NewInterAxis() As Double
        Get
            Return m_NewInterAxis
        End Get

        Set(value As Double)
            m_NewInterAxis = value
            OnPropertyChanged("NewInterAxis")
        End Set
    End Property

    Public Property MinInterAxis() As Double
        Get
            Return m_MinInterAxis
        End Get

        Set(value As Double)
            m_MinInterAxis = value
            OnPropertyChanged("MinInterAxis")
        End Set
    End Property

    Public Property MaxInterAxis() As Double
        Get
            Return m_MaxInterAxis
        End Get

        Set(value As Double)
            m_MaxInterAxis = value
            OnPropertyChanged("MaxInterAxis")
        End Set
    End Property

    Public Property ValueContraint() As Infragistics.Windows.Editors.ValueConstraint
        Get
            Return m_ValueContraint
        End Get

        Set(value As Infragistics.Windows.Editors.ValueConstraint)
            m_ValueContraint = value
            OnPropertyChanged("ValueContraint")
        End Set
    End Property

    Public Property Status As String
        Get
            Return m_Status
        End Get
        Set(value As String)
            m_Status = value
            OnPropertyChanged("Status")
        End Set
    End Property

    ''' <summary>
    ''' The name passed in must match the property name exactly, or bound controls will not refresh.
    ''' </summary>
    Private Sub OnPropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PropertyName))
    End Sub

End Class
End Namespace
