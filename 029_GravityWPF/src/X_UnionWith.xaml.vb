' Presents a WPF dialog that turns a set of union options into a bit-flag integer and a readable
' sum such as "0+1+32". The window owns one UnionWithProperties object holding ten Boolean flags,
' fills those flags from the current Value through InitValues and binds the object as DataContext.
' Check_Click rebuilds Formula and Value from the flags, each flag adding its own power of two. OK
' sets DialogResult, Cancel only closes, and Default resets everything to zero and decodes it
' again.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows.Media.Animation
Imports Gravity.WPF.RotateControl
Imports Infragistics
Imports Infragistics.Controls.Charts
Imports Infragistics.Controls.Editors
Imports Infragistics.Controls.Grids
Imports Infragistics.Themes
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.Editors
Imports Infragistics.Windows.Helpers
Imports Infragistics.Windows.Ribbon

Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Media.Effects


Namespace Gravity.WPF

Partial Public Class X_UnionWith
    Inherits Window
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Created once in the constructor and never replaced: InitValues writes these flags,
    ''' SetFormula and SetValues read them, and the same instance serves as the DataContext.
    ''' </summary>
    Private m_ObjProperties As UnionWithProperties

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(ByVal pProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))
    End Sub

    Public Delegate Sub ValuesChangedEventHandler(sender As Object, e As EventArgs)

    Public Event ValuesChanged As ValuesChangedEventHandler

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ObjProperties = New UnionWithProperties

        ' Decodes whatever Value holds at this point into the flags, then hands the object to
        ' bindings; every flag setter raises PropertyChanged, so bound controls follow later
        ' changes too.
        InitValues()
        DataContext = Me.ObjProperties
    End Sub

    ''' <summary>
    ''' XAML bindings and styles set dependency properties through SetValue directly, so only writes
    ''' made through the Formula and Value wrappers also raise the INotifyPropertyChanged event.
    ''' </summary>
    Public Shared ReadOnly Formula_Property As DependencyProperty =
            DependencyProperty.Register("Formula", GetType(String), GetType(X_UnionWith),
            New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    Public Shared ReadOnly Value_Property As DependencyProperty =
        DependencyProperty.Register("Value", GetType(Integer), GetType(X_UnionWith),
        New PropertyMetadata(New PropertyChangedCallback(AddressOf OnValueChanged)))

    ''' <summary>
    ''' Shared callback for both registered properties; it branches on the changed property's name,
    ''' and a change to "Value" matches none of the listed cases.
    ''' </summary>
    Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)

        Dim NewValue As Object = e.NewValue
        Dim OldValue As Object = e.OldValue

        Select Case e.Property.Name

            Case "Formula"

            Case "Properties_1"

            Case "Properties_2"

            Case "Properties_3"

        End Select

    End Sub

    Public Property Formula As String

        Set(value As String)
            SetValue(Formula_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Formula"))
        End Set
        Get
            Return CType(GetValue(Formula_Property), String)
        End Get
    End Property

    ''' <summary>
    ''' Bit mask of the selected options, using weights 1, 2, 4 … 256, so any combination lies
    ''' between 0 and 511.
    ''' </summary>
    Public Property Value As Integer
        Set(value As Integer)
            SetValue(Value_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Value"))
        End Set
        Get
            Return CType(GetValue(Value_Property), Integer)
        End Get
    End Property

    Public ReadOnly Property ObjProperties As UnionWithProperties
        Get
            Return m_ObjProperties
        End Get
    End Property

    ''' <summary>
    ''' Decodes Value bit by bit; for example, Value = 5 gives 5 And 1 = 1 and 5 And 4 = 4, so
    ''' Solder and BridleTr become True and every other flag False. Bits above 256 are ignored.
    ''' </summary>
    Public Sub InitValues()

        ' Check Value
        With m_ObjProperties

            ' None is True only when no bit at all is set, so 512 yields None = False with every
            ' named flag False.
            .None = (Me.Value = 0)
            .Solder = (Me.Value And 1) = 1
            .ElectricMuff = (Me.Value And 2) = 2
            .BridleTr = (Me.Value And 4) = 4
            .BridleUn = (Me.Value And 8) = 8
            .Interlocking = (Me.Value And 16) = 16
            .Crimping = (Me.Value And 32) = 32
            .FemaleThread = (Me.Value And 64) = 64
            .MaleThread = (Me.Value And 128) = 128
            .ConeGripUnion = (Me.Value And 256) = 256

        End With

    End Sub

    ''' <summary>
    ''' Builds the formula by appending each selected weight in ascending order after a leading "0";
    ''' with Solder and Crimping set, the result is Formula "0+1+32" and Value 33. None is not read
    ''' or written here.
    ''' </summary>
    Private Sub SetFormula()
        ' Set formula
        Me.Formula = "0"
        ' Both properties restart from zero so repeated clicks rebuild the totals instead of
        ' adding onto the previous ones.
        Me.Value = 0

        With m_ObjProperties

            ' 0 = None
            If .Solder = True Then Me.Formula &= "+1"
            If .ElectricMuff = True Then Me.Formula &= "+2"
            If .BridleTr = True Then Me.Formula &= "+4"
            If .BridleUn = True Then Me.Formula &= "+8"

            If .Interlocking = True Then Me.Formula &= "+16"
            If .Crimping = True Then Me.Formula &= "+32"
            If .FemaleThread = True Then Me.Formula &= "+64"
            If .MaleThread = True Then Me.Formula &= "+128"
            If .ConeGripUnion = True Then Me.Formula &= "+256"

        End With

        With m_ObjProperties

            ' 0 = None
            If .Solder = True Then Me.Value += 1
            If .ElectricMuff = True Then Me.Value += 2
            If .BridleTr = True Then Me.Value += 4
            If .BridleUn = True Then Me.Value += 8

            If .Interlocking = True Then Me.Value += 16
            If .Crimping = True Then Me.Value += 32
            If .FemaleThread = True Then Me.Value += 64
            If .MaleThread = True Then Me.Value += 128
            If .ConeGripUnion = True Then Me.Value += 256

        End With

    End Sub

    ''' <summary>
    ''' Sums the weights of the set flags; because each weight is a distinct power of two, the sum
    ''' equals a bitwise OR, and InitValues recovers exactly the same flags from it (all nine set
    ''' gives 511).
    ''' </summary>
    Private Sub SetValues()
        ' Set value
        Me.Value = 0

        With m_ObjProperties

            ' 0 = None
            If .Solder = True Then Me.Value += 1
            If .ElectricMuff = True Then Me.Value += 2
            If .BridleTr = True Then Me.Value += 4
            If .BridleUn = True Then Me.Value += 8

            If .Interlocking = True Then Me.Value += 16
            If .Crimping = True Then Me.Value += 32
            If .FemaleThread = True Then Me.Value += 64
            If .MaleThread = True Then Me.Value += 128
            If .ConeGripUnion = True Then Me.Value += 256

        End With


    End Sub

    ''' <summary>
    ''' Leaves DialogResult unset, so a caller using ShowDialog gets False.
    ''' </summary>
    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        ' Setting DialogResult is only valid on a window opened with ShowDialog; otherwise WPF
        ' throws InvalidOperationException.
        Me.DialogResult = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Zeroing Value before InitValues makes the decode set None True and clear every other flag.
    ''' </summary>
    Private Sub BtnDefault_click(sender As Object, e As RoutedEventArgs)
        Me.Formula = "0"
        Me.Value = 0
        Call InitValues()
    End Sub

    Private Sub OnDoubleClick(sender As Object, e As MouseButtonEventArgs)

    End Sub

    ''' <summary>
    ''' Called after a flag toggle so that both Formula and Value match the current flags.
    ''' </summary>
    Private Sub Check_Click(sender As Object, e As RoutedEventArgs)
        ' Set Formula and Value
        Call SetFormula()
        Call SetValues()
    End Sub

End Class

''' <summary>
''' Holds ten Boolean flags, one per option plus None, for binding; each setter raises
''' PropertyChanged with its own name on every assignment, even when the value does not change.
''' </summary>
Public Class UnionWithProperties
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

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

    ''' <summary>
    ''' A fresh instance starts with only None set, which matches a Value of 0.
    ''' </summary>
    Sub New()
        m_None = True
    End Sub

    Public Property None As Boolean
        Get
            Return m_None
        End Get
        Set(value As Boolean)
            m_None = value
            Call OnPropertyChanged("None")
        End Set
    End Property

    Public Property Solder As Boolean
        Get
            Return m_Solder
        End Get
        Set(value As Boolean)
            m_Solder = value
            Call OnPropertyChanged("Solder")
        End Set
    End Property

    Public Property ElectricMuff As Boolean
        Get
            Return m_ElectricMuff
        End Get
        Set(value As Boolean)
            m_ElectricMuff = value
            Call OnPropertyChanged("ElectricMuff")
        End Set
    End Property

    Public Property BridleTr As Boolean
        Get
            Return m_BridleTr
        End Get
        Set(value As Boolean)
            m_BridleTr = value
            Call OnPropertyChanged("BridleTr")
        End Set
    End Property

    Public Property BridleUn As Boolean
        Get
            Return m_BridleUn
        End Get
        Set(value As Boolean)
            m_BridleUn = value
            Call OnPropertyChanged("BridleUn")
        End Set
    End Property

    Public Property Interlocking As Boolean
        Get
            Return m_Interlocking
        End Get
        Set(value As Boolean)
            m_Interlocking = value
            Call OnPropertyChanged("Interlocking")
        End Set
    End Property

    Public Property Crimping As Boolean
        Get
            Return m_Crimping
        End Get
        Set(value As Boolean)
            m_Crimping = value
            Call OnPropertyChanged("Crimping")
        End Set
    End Property

    Public Property FemaleThread As Boolean
        Get
            Return m_FemaleThread
        End Get
        Set(value As Boolean)
            m_FemaleThread = value
            Call OnPropertyChanged("FemaleThread")
        End Set
    End Property

    Public Property MaleThread As Boolean
        Get
            Return m_MaleThread
        End Get
        Set(value As Boolean)
            m_MaleThread = value
            Call OnPropertyChanged("MaleThread")
        End Set
    End Property

    Public Property ConeGripUnion As Boolean
        Get
            Return m_ConeGripUnion
        End Get
        Set(value As Boolean)
            m_ConeGripUnion = value
            Call OnPropertyChanged("ConeGripUnion")

        End Set
    End Property

    ''' <summary>
    ''' Callers pass the property name as a string literal, and bindings refresh only when that
    ''' string exactly matches the property's name.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

End Class

End Namespace
