Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' la classe de l'intercafe de consultation des schemas.
''' </summary>
Partial Public Class ListShemas
    Inherits Window
    Implements INotifyPropertyChanged


    Private m_ListSchemas As ObservableCollection(Of DataSchemaItem)

    ''' <summary>
    '''  tout les donées structurée 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ListSchemas() As ObservableCollection(Of DataSchemaItem)
        Get
            Return Me.m_ListSchemas
        End Get
        Set(ByVal value As ObservableCollection(Of DataSchemaItem))
            Me.m_ListSchemas = value
            Call NotifyPropertyChanged("ListSchemas")
        End Set
    End Property

    Private m_SelectedItem As DataSchemaItem

    ''' <summary>
    ''' schema selectionee 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelectedItem() As DataSchemaItem
        Get
            Return Me.m_SelectedItem
        End Get
        Set(ByVal value As DataSchemaItem)
            Me.m_SelectedItem = value
            Call NotifyPropertyChanged("SelectedItem")
        End Set
    End Property

    Private m_ObsoleteCount As Integer

    ''' <summary>
    ''' les schemas obsolete
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ObsoleteCount As Integer
        Get
            ' Counted again on every read and never raised through PropertyChanged; it throws if
            ' ListSchemas is Nothing.
            Return Me.ListSchemas.Where(Function(s) s.IsObsolete).ToList.Count
        End Get

    End Property

    Public Sub New()
        MyBase.New
        Me.InitializeComponent()
        ' With the window as its own DataContext, the XAML binding on ListSchemas resolves against
        ' this class.
        Me.DataContext = Me

        ' Set after the DataContext so the grid gets the change notice; ListSchemas is never
        ' Nothing after construction.
        Me.ListSchemas = New ObservableCollection(Of DataSchemaItem)
    End Sub

    Private Sub DataGridSchemas_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

        ' The grid only shows DataSchemaItem rows, so the Object it returns converts; it is
        ' Nothing when the selection is cleared.
        Me.SelectedItem = Me.DataGridSchemas.SelectedItem




    End Sub

    Private Sub BtnPurge_click(sender As Object, e As RoutedEventArgs)

        ' ShowDialog returns True to signal that the purge was confirmed; setting DialogResult
        ' only works when the window was opened with ShowDialog.
        Me.DialogResult = True
        Me.Close()

    End Sub

    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)

        ' Closing without setting DialogResult makes ShowDialog return False.
        Me.Close()

    End Sub

#Region "Interface INotifyPropertyChanged"
    Public Event PropertyChanged(ByVal Sender As Object, ByVal E As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub NotifyPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

End Class

''' <summary>
''' un schema item
''' </summary>
''' <remarks></remarks>
Public Class DataSchemaItem

    ''' <summary>
    '''  nom 
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SchemaName As String

    ''' <summary>
    ''' description
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Description As String

    ''' <summary>
    '''  identifiant unique
    ''' </summary>
    ''' <remarks></remarks>
    Public Property SchemaGuid As String

    ''' <summary>
    '''  dit si il est obsolete c'est a dire marqueer pour la suppression
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsObsolete As Boolean


    Public Sub New(schemaName As String,
                   description As String,
                   schemaGuid As String,
                   IsObsolete As Boolean)

        Me.SchemaName = schemaName
        Me.Description = description
        Me.SchemaGuid = schemaGuid
        Me.IsObsolete = IsObsolete

    End Sub

End Class
