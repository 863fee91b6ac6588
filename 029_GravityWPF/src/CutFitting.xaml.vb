' Runs a WPF dialog where the user picks a new cut value, bound to a view model that raises a
' change notification on every property assignment. The constructor creates the view model, makes
' it the DataContext and gives both numeric editors one shared number format. On Loaded the window
' sits beside its owner and shows the allowed range in Status. The min and max buttons copy a
' limit into NewCut, and each later edit of the new-cut editor rewrites Status through SetStatus.
' OK sets DialogResult before closing.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows
Imports Gravity.Win.Common



Namespace Gravity.WPF
Partial Public Class CutFitting
    Inherits Window
    ''' <summary>
    ''' Created in the constructor. SetStatus writes through it directly, so it must exist before
    ''' Loaded runs.
    ''' </summary>
    Private m_ObjProperties As CutFittingVm
#Region "private const"
    Private Const quote As String = """"
    Private Const REG_KEY_ASSIGN_XPARAMETERS As String = "ASSIGN XPARAMETERS"
#End Region

#Region "EVENTS"
#End Region

#Region "CONSTRUCTOR"

    Private Enum MessageStatus
        None
        ValidValue
        InValidValue
    End Enum
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_ObjProperties = New CutFittingVm
        ' Set right after the view model is created, so XAML bindings resolve against this
        ' instance.
        DataContext = ObjProperties
        GetRegValues()

        ' Builds a new writable culture from the UI culture's name, because the current culture
        ' object cannot be changed. With these overrides, 1234.5 shows as 1'234.5 whatever the UI
        ' language.
        Dim culture As CultureInfo = New CultureInfo(CultureInfo.CurrentUICulture.Name)
        'back to gb culture to keep the decimal sep as it was 
        'and enter only the group sep  "'"

        culture.NumberFormat.NumberDecimalSeparator = "."
        culture.NumberFormat.NumberGroupSeparator = "'"
        ' Both editors share the same culture object, so a change to it affects both.
        ChpCut.FormatProvider = culture
        ChpNewCut.FormatProvider = culture

    End Sub
    Private Sub PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property ObjProperties() As CutFittingVm
        Get
            Return m_ObjProperties
        End Get
    End Property
#End Region
#Region "private"
    Private Sub SetRegValues()
        Dim objProp = ObjProperties
    End Sub

    Private Sub GetRegValues()
        Dim objProp = ObjProperties
    End Sub
#End Region
#Region "window"
    ''' <summary>
    ''' Places the window against the owner's right edge. For example, an owner with Left 100 and
    ''' Width 400 gives Left 500, at the owner's Top.
    ''' </summary>
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        If Not Owner Is Nothing Then
            Left = Owner.Left + Owner.Width
            Top = Owner.Top
        End If
        AddHandler m_ObjProperties.PropertyChanged, AddressOf Me.PropertyChanged
        SetStatus(MessageStatus.ValidValue)
    End Sub
    Private Sub BtnCancel_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Setting DialogResult tells a ShowDialog caller that the user confirmed.
        DialogResult = True
        Close()
    End Sub
    Private Sub BtnDefault_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        SetDefaultValues()
    End Sub
    Private Sub BtnApply_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        SetRegValues()
    End Sub
#End Region

#Region "method"
    Private Sub SetDefaultValues()
        Dim objProp = ObjProperties

    End Sub
    ''' <summary>
    ''' Assigning NewCut raises PropertyChanged, so the bound editor updates and its ValueChanged
    ''' handler refreshes Status.
    ''' </summary>
    Private Sub Click_CutMax(sender As Object, e As System.Windows.RoutedEventArgs)
        With ObjProperties
            .NewCut = .MaxCut
        End With
    End Sub

    Private Sub Click_CutMin(sender As Object, e As System.Windows.RoutedEventArgs)
        With ObjProperties
            .NewCut = .MinCut
        End With
    End Sub

    Private Sub ChpNewCut_ValueChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Object))
        ' Skips validation while the window is still being built; Loaded sets the first status
        ' itself.
        If IsLoaded Then
            ' Assumes the handler is attached only to a XamNumericEditor; any other sender would
            ' make the cast throw.
            If CType(sender, Infragistics.Windows.Editors.XamNumericEditor).IsValueValid Then
                SetStatus(MessageStatus.ValidValue)
            Else
                SetStatus(MessageStatus.InValidValue)
            End If
        End If
    End Sub
    Private Sub SetStatus(ByVal MessStatus As MessageStatus)
        Select Case MessStatus
            Case MessageStatus.None
                m_ObjProperties.Status = "..."
            Case MessageStatus.ValidValue
                ' Limits are formatted with the thread's culture, not the editors' culture. For
                ' example, MinCut 0 and MaxCut 12.5 give "Encoder une valeur entre 0 et 12.5..."
                ' only when the thread uses "." as its decimal separator.
                m_ObjProperties.Status = "Encoder une valeur entre " + m_ObjProperties.MinCut.ToString + " et " + m_ObjProperties.MaxCut.ToString + "..."
            Case MessageStatus.InValidValue
                m_ObjProperties.Status = "Valeur invalid..."
        End Select
    End Sub

#End Region
End Class
''' <summary>
''' Each setter stores the value and then raises PropertyChanged with no equality check, so
''' assigning the same value still notifies bindings.
''' </summary>
Public Class CutFittingVm
    Implements INotifyPropertyChanged

    Private m_Status As String
    Private m_ActualCut As Double
    Private m_NewCut As Double
    Private m_MinCut As Double
    Private m_MaxCut As Double
    ''' <summary>
    ''' Starts as a new instance, so the getter returns an object until a setter replaces it.
    ''' </summary>
    Private m_ValueContraint As New Infragistics.Windows.Editors.ValueConstraint

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Property ActualCut As Double
        Get
            Return m_ActualCut
        End Get
        Set(value As Double)
            m_ActualCut = value
            OnPropertyChanged("ActualCut")
        End Set
    End Property
    Public Property NewCut As Double
        Get
            Return m_NewCut
        End Get
        Set(value As Double)
            m_NewCut = value
            OnPropertyChanged("NewCut")
        End Set
    End Property
    Public Property MaxCut As Double
        Get
            Return m_MaxCut
        End Get
        Set(value As Double)
            m_MaxCut = value
            OnPropertyChanged("MaxCut")
        End Set
    End Property
    Public Property MinCut As Double
        Get
            Return m_MinCut
        End Get
        Set(value As Double)
            m_MinCut = value
            OnPropertyChanged("MinCut")
        End Set
    End Property

    Public Property ValueContraint As Infragistics.Windows.Editors.ValueConstraint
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
    ''' The name strings passed here must match the property names exactly, or bound controls will
    ''' not refresh.
    ''' </summary>
    Private Sub OnPropertyChanged(PropertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(PropertyName))
    End Sub
End Class
End Namespace
