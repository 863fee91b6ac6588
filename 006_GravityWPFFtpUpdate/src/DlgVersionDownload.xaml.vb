' Shows a list of versions, lets the user pick one and reports the choice to the caller. The
' window is its own data context, so its bindings read DataVersion and SelectedVersionItem, and
' their setters raise PropertyChanged. The first entry is selected on load. OK sets DialogResult
' to True, while Cancel closes without setting it.
Imports System.Collections.ObjectModel
Imports Gravity.Win.FtpUtils.Datas
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' Logique d'interaction pour DlgVersionDownload.xaml
''' </summary>
Partial Public Class DlgVersionDownload
    Implements INotifyPropertyChanged


#Region "--- PROPERTIES ---" 


    Private m_DataVersion As ObservableCollection(Of VersionItem)
    ''' <summary>
    ''' Replacing the whole collection notifies bindings; the collection itself reports items being
    ''' added or removed.
    ''' </summary>
    Property DataVersion() As ObservableCollection(Of VersionItem)
        Get
            Return m_DataVersion

        End Get
        Set(ByVal value As ObservableCollection(Of VersionItem))
            m_DataVersion = value
            NotifyPropertyChanged("DataVersion")
        End Set
    End Property

    Private m_SelectedVersionItem As VersionItem
    Property SelectedVersionItem() As VersionItem
        Get
            Return m_SelectedVersionItem

        End Get
        Set(ByVal value As VersionItem)
            m_SelectedVersionItem = value
            NotifyPropertyChanged("SelectedVersionItem")
        End Set
    End Property

#End Region

#Region "--- CONSTRUCTOR ---"

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une certaine initialisation après l'appel InitializeComponent().

        Me.DataContext = Me

    End Sub

#End Region

#Region "--- EVENTS ---"

    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Me.Close()

    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)

        Me.DialogResult = True
        Me.Close()

    End Sub


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub

#End Region

#Region "--- FUNCTIONS ---"

    Private Sub LbVersion_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        Dim myItem As VersionItem
        ' The cast only works if this handler is attached to a ComboBox. An empty selection stores
        ' Nothing.
        myItem = CType(CType(sender, ComboBox).SelectedItem, VersionItem)
        ' Writing the field directly raises no PropertyChanged for this change.
        m_SelectedVersionItem = myItem
    End Sub


#End Region

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)

        ' Preselects the first entry, so OK returns a version even if the user picks nothing.
        LbVersion.SelectedIndex = 0

    End Sub
End Class
