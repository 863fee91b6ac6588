' Shows a table of gas dimensions as a window that works both as a standalone lookup and as a
' modal picker. The constructor loads the table and a list of items from a CsLookupDimGaz instance
' and binds the window to itself. Buttons copy the selected item's d value to the clipboard. In
' dialog mode, a double-click or OK hands d back through OutputValue and DialogResult. The
' IsDialog flag must be set before the window is shown, since it decides whether double-click and
' Escape close it.
Option Compare Text

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Threading

Imports Gravity.WIN.Common


Namespace Gravity.WPF
Public Class DimGaz
    Inherits Window
    Implements INotifyPropertyChanged

#Region "Constructeurs"

#End Region


#Region "Déclaration des Variables"
    Private m_LookupDimGaz As CsLookupDimGaz
    Private m_DataTableDimGaz As DataTable
    Private m_DimGazCollection As ObservableCollection(Of ItemDimGaz)
    Private m_ItemSelection As ItemDimGaz
    Private m_IsDialog As Boolean
    Private m_OutputValue As Double
#End Region

#Region "Bindings"

    'Implémentations de l'interface (INotifyPropertyChanged.PropertyChanged)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal pProperty As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))

    End Sub

    Public Property LookupDimGaz As CsLookupDimGaz
        Set(ByVal Value As CsLookupDimGaz)
            m_LookupDimGaz = Value
            NotifyPropertyChanged("LookupDimGaz")
        End Set
        Get
            Return m_LookupDimGaz
        End Get
    End Property

    Public Property DataTableDimGaz As DataTable
        Set(ByVal Value As DataTable)
            m_DataTableDimGaz = Value
            NotifyPropertyChanged("DataTableDimGaz")
        End Set
        Get
            Return m_DataTableDimGaz
        End Get
    End Property

    Public Property DimGazCollection As ObservableCollection(Of ItemDimGaz)
        Set(ByVal Value As ObservableCollection(Of ItemDimGaz))
            m_DimGazCollection = Value
            NotifyPropertyChanged("DimGazCollection")
        End Set
        Get
            Return m_DimGazCollection
        End Get
    End Property

    Public Property ItemSelection As ItemDimGaz
        Set(ByVal Value As ItemDimGaz)
            m_ItemSelection = Value
            NotifyPropertyChanged("ItemSelection")
        End Set
        Get
            Return m_ItemSelection
        End Get
    End Property

    Public Property IsDialog As Boolean
        Set(ByVal Value As Boolean)
            m_IsDialog = Value
            NotifyPropertyChanged("IsDialog")
        End Set
        Get
            Return m_IsDialog
        End Get
    End Property

    Public Property OutputValue As Double
        Set(ByVal Value As Double)
            m_OutputValue = Value
            NotifyPropertyChanged("OutputValue")
        End Set
        Get
            Return m_OutputValue
        End Get
    End Property

    Private Property BtnCopyVisible As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            NotifyPropertyChanged("BtnCopyVisible")
        End Set
    End Property

#End Region

#Region "Méthodes EventHandler"

    ''' <summary>
    ''' InitializeComponent runs first so the XAML controls exist. DataContext is assigned last, so
    ''' the bindings read properties that are already filled.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        LookupDimGaz = New CsLookupDimGaz
        DataTableDimGaz = LookupDimGaz.DimGazDataTable
        DimGazCollection = LookupDimGaz.DimGazCollection

        ' IsDialog is still False here because nothing has set it yet.
        BtnCopyVisible = Not IsDialog

        ' XAML bindings resolve against this window's own properties, and each setter's
        ' PropertyChanged keeps them up to date.
        Me.DataContext = Me

    End Sub


    ''' <summary>
    ''' Nothing happens without a selection. Buttons are told apart by their XAML Name, which Option
    ''' Compare Text matches case-insensitively.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)

        Dim btn As Button = CType(e.Source, Button)

        Dim Culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The en-US format always uses a period as the decimal separator, whatever the thread
        ' culture. For example, a d of 12.5 is copied as "12.5" or "12.5mm" and never as "12,5".
        Dim RepUsa As New CultureInfo("en-US")

        If ItemSelection IsNot Nothing Then
            Select Case btn.Name
                Case "BtnCopyValue"
                    Clipboard.SetText(String.Format(RepUsa, "{0}", ItemSelection.d))
                Case "BtnCopyLiteral"
                    Clipboard.SetText(String.Format(RepUsa, "{0}mm", ItemSelection.d))
            End Select
            ' Any button with a selection also records d as OutputValue, including names not
            ' listed above.
            OutputValue = ItemSelection.d

        End If

    End Sub

    ''' <summary>
    ''' Only acts in dialog mode. Setting DialogResult needs the window to have been opened with
    ''' ShowDialog, and the caller then reads OutputValue.
    ''' </summary>
    Private Sub DgDimClamp_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        If IsDialog AndAlso ItemSelection IsNot Nothing Then
            OutputValue = ItemSelection.d
            DialogResult = True
            Me.Close()
        End If
    End Sub

    Private Sub Escape_PreviewKeyDown(sender As Object, e As KeyEventArgs)

        ' Closing without setting DialogResult makes a ShowDialog caller get False.
        If e.Key = Key.Escape And IsDialog Then
            Me.Close()
        End If

    End Sub

    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        DialogResult = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' The bound command is enabled only while a row is selected.
    ''' </summary>
    Private Sub CloseCommand_CanExecute(sender As Object, e As CanExecuteRoutedEventArgs)
        e.CanExecute = (ItemSelection IsNot Nothing)
    End Sub
    Private Sub CloseCommand_Executed(sender As Object, e As ExecutedRoutedEventArgs)
        MessageBox.Show("The New command was invoked")
        Me.DialogResult = True
        Me.Close()
    End Sub


#End Region

End Class
End Namespace
