' Lists family files (.rfa) in a WPF window, showing each file's thumbnail and a validity status
' read from its structured storage. Two load paths fill CollFamilyValidityItem.
' LoadFamiliesFromPath scans one folder and works out each status by comparing the file's format
' with an expected format. LoadFamilies takes statuses already worked out from a dictionary. Both
' then publish the collection as CollFamilyItem and set ItemCount and View, and the window binds
' to itself to show them. Header clicks sort the list, the checkbox filters it to non-Ok rows, and
' a double-click raises OpenFile; Option Compare Text makes string comparisons such as the format
' check case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Gravity.Win.OleStorage.StructuredStorage
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WPF.ImageExtention
Imports Microsoft.Win32

Namespace Gravity.WPF
Public Class ListFamiliesValidity
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' The last header clicked and its arrow adorner; together they let the next click remove the
    ''' old arrow and decide whether to flip the direction.
    ''' </summary>
    Private listViewSortCol As GridViewColumnHeader = Nothing
    Dim listViewSortAdorner As SortAdorner = Nothing
    Private FileStatusDictionary As Dictionary(Of String, ParseFamilyStatus)
    ''' <summary>
    ''' Set by LoadFamiliesFromPath to the .rfa paths found directly in the scanned folder.
    ''' </summary>
    Private ListFiles As List(Of String)
    ''' <summary>
    ''' The window is its own DataContext, so XAML bindings resolve to the properties below and
    ''' refresh through NotifyPropertyChanged.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par la conception.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        DataContext = Me
    End Sub
    ''' <summary>
    ''' This assigns a fresh empty collection. Items added by a load method before Loaded stay only
    ''' in CollFamilyItem, so load calls should come after this event.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        Title = "Liste des familles à importer"
        ImageHeight = 64
        CollFamilyValidityItem = New ObservableCollection(Of FamilyValidityItem)
    End Sub

    Private m_ColumnWidth As Integer
    Property ColumnWidth As Integer
        Get
            Return m_ColumnWidth
        End Get
        Set(ByVal value As Integer)
            m_ColumnWidth = value
            NotifyPropertyChanged("ColumnWidth")
        End Set
    End Property
    Private m_ImageHeight As Integer
    Property ImageHeight As Integer
        Get
            Return m_ImageHeight
        End Get
        Set(ByVal value As Integer)
            m_ImageHeight = value
            NotifyPropertyChanged("ImageHeight")
        End Set
    End Property
    ''' <summary>
    ''' Setting this raises no change notification; it only keeps the folder last passed to
    ''' LoadFamiliesFromPath.
    ''' </summary>
    Private m_PathFiles As String
    Property PathFiles As String
        Get
            Return m_PathFiles
        End Get
        Set(ByVal value As String)
            m_PathFiles = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this raises no notification, so the UI sees new contents only when they are
    ''' republished through CollFamilyItem.
    ''' </summary>
    Private m_CollFamilyValidityItem As ObservableCollection(Of FamilyValidityItem)
    Public Property CollFamilyValidityItem As ObservableCollection(Of FamilyValidityItem)
        Get
            Return m_CollFamilyValidityItem
        End Get
        Set(ByVal value As ObservableCollection(Of FamilyValidityItem))
            m_CollFamilyValidityItem = value
        End Set
    End Property
    Private m_ItemCount As Integer
    Public Property ItemCount As Integer
        Get
            Return m_ItemCount
        End Get
        Set(ByVal value As Integer)
            m_ItemCount = value
            NotifyPropertyChanged("ItemCount")
        End Set
    End Property
    Private m_CollFamilyItem As ObservableCollection(Of FamilyValidityItem)
    Public Property CollFamilyItem As ObservableCollection(Of FamilyValidityItem)
        Get
            Return m_CollFamilyItem
        End Get
        Set(ByVal value As ObservableCollection(Of FamilyValidityItem))
            m_CollFamilyItem = value
            NotifyPropertyChanged("CollFamilyItem")
        End Set
    End Property
    ''' <summary>
    ''' The getter ignores m_View and always returns WPF's shared default view of CollFamilyItem.
    ''' The setter's only effect is raising "View", and the filter in CheckBox_Click acts on that
    ''' shared view.
    ''' </summary>
    Private m_View As ICollectionView
    Public Property View As ICollectionView
        Get
            Return CollectionViewSource.GetDefaultView(Me.CollFamilyItem)
        End Get
        Set(ByVal value As ICollectionView)
            m_View = value
            NotifyPropertyChanged("View")
        End Set
    End Property
    ''' <summary>
    ''' Appends one row per file and never clears earlier rows, so repeated calls add to the list.
    ''' Files whose storage fails to initialize are skipped with no row. If the folder has no .rfa
    ''' files, nothing is published and ItemCount keeps its old value.
    ''' </summary>
    Public Sub LoadFamiliesFromPath(sPathFiles As String, rFormat As String)
        Dim FileStatus As ParseFamilyStatus
        PathFiles = sPathFiles
        ListFiles = Directory.GetFiles(PathFiles, "*.rfa").ToList()
        If CollFamilyValidityItem Is Nothing Then
            CollFamilyValidityItem = New ObservableCollection(Of FamilyValidityItem)
        End If
        If ListFiles.Count > 0 Then
            For Each FichierFamille As String In ListFiles
                If File.Exists(FichierFamille) Then

                    Dim storage As New Storage(FichierFamille)
                    If storage.IsInitialized Then
                        Dim Txt As String = storage.BasicInfo.ToString
                        Dim pic = storage.ThumbnailImage.GetPreviewAsImage

                        Dim ImgSource As ImageSource = pic.ToImageSource
                        Dim FileFormat As String = storage.BasicInfo.Format
                        FileStatus = ParseFamilyStatus.Ok
                        Dim sStatus As String = FileStatus.GetEnumDescription
                        ' Case-insensitive because of Option Compare Text. With rFormat "2020" and
                        ' a file reporting "2019", the row becomes Incompatible with text "Format
                        ' (2019) , il est conseillé…"; with "2020" it stays Ok with the enum's
                        ' description.
                        If FileFormat <> rFormat Then
                            FileStatus = ParseFamilyStatus.Incompatible
                            sStatus = String.Format("Format ({0}) , il est conseillé de mettre à niveau cette famille !.", FileFormat)
                        End If
                        CollFamilyValidityItem.Add(New FamilyValidityItem With {.FileName = SubPath(PathFiles, FichierFamille), .Path = Path.GetDirectoryName(FichierFamille), .Thumbnail = ImgSource, .Status = FileStatus, .StatusText = sStatus})
                    End If
                Else
                    CollFamilyValidityItem.Add(New FamilyValidityItem With {.FileName = SubPath(PathFiles, FichierFamille), .Path = Path.GetDirectoryName(FichierFamille), .Thumbnail = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF;component/Images/Smile_red.png")), .Status = ParseFamilyStatus.System, .StatusText = ParseFamilyStatus.System.GetEnumDescription})
                End If
            Next
            ' Publishing through the notifying properties makes bindings pick up the filled
            ' collection and its count.
            CollFamilyItem = CollFamilyValidityItem
            ItemCount = CollFamilyItem.Count
            View = CollectionViewSource.GetDefaultView(CollFamilyValidityItem)
        End If
    End Sub

    ''' <summary>
    ''' The parameter shadows the field of the same name, so only the passed dictionary is read.
    ''' Each key is a full path and each value is the status to show.
    ''' </summary>
    Public Sub LoadFamilies(FileStatusDictionary As Dictionary(Of String, ParseFamilyStatus))
        If CollFamilyValidityItem Is Nothing Then
            CollFamilyValidityItem = New ObservableCollection(Of FamilyValidityItem)
        End If
        If FileStatusDictionary.Count > 0 Then
            For Each FichierFamille As KeyValuePair(Of String, ParseFamilyStatus) In FileStatusDictionary
                If IO.File.Exists(FichierFamille.Key) Then

                    Dim storage As New Storage(FichierFamille.Key)
                    If storage.IsInitialized Then
                        Dim Txt As String = storage.BasicInfo.ToString
                        Dim pic = storage.ThumbnailImage.GetPreviewAsImage

                        Dim ImgSource As ImageSource = pic.ToImageSource
                        Dim FileFormat As String = storage.BasicInfo.Format
                        Dim FileStatus As ParseFamilyStatus = FichierFamille.Value
                        Dim sStatus As String = FileStatus.GetEnumDescription
                        ' Only Incompatible rows get their text rewritten with the format read
                        ' from the file; every other status shows its enum description.
                        If FileStatus = ParseFamilyStatus.Incompatible Then
                            sStatus = String.Format("Format ({0}) , il est conseillé de mettre à niveau cette famille !.", FileFormat)
                        End If
                        CollFamilyValidityItem.Add(New FamilyValidityItem With {.FileName = SubPath(PathFiles, FichierFamille.Key), .Path = Path.GetDirectoryName(FichierFamille.Key), .Thumbnail = ImgSource, .Status = FileStatus, .StatusText = sStatus})
                    End If
                Else
                    CollFamilyValidityItem.Add(New FamilyValidityItem With {.FileName = SubPath(PathFiles, FichierFamille.Key), .Path = Path.GetDirectoryName(FichierFamille.Key), .Thumbnail = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF;component/Images/Smile_red.png")), .Status = FichierFamille.Value, .StatusText = FichierFamille.Value.GetEnumDescription})
                End If
            Next
            CollFamilyItem = CollFamilyValidityItem
            ItemCount = CollFamilyItem.Count
            View = CollectionViewSource.GetDefaultView(CollFamilyValidityItem)
        End If
    End Sub

    ''' <summary>
    ''' Returns only the leaf name and ignores PathName, so the FileName column holds names like
    ''' "Door.rfa", and the double-click handler rebuilds the full path from Path plus FileName.
    ''' </summary>
    Private Function SubPath(PathName As String, FileName As String) As String
        Return IO.Path.GetFileName(FileName)
    End Function
    ''' <summary>
    ''' Folders that don't exist raise one error box each and are dropped. For the rest, every
    ''' pattern is searched and results are sorted within each folder only, so all of folder A's
    ''' files come before folder B's.
    ''' </summary>
    Private Function DirSearch(sDirList() As String, SearchPatter() As String, OptionSearch As SearchOption) As List(Of String)
        Dim sCurrentDir As String = String.Empty
        Dim sTitleMsgBox As String = "Erreur de dossier"
        Dim rListDir As New List(Of String)

        For Each xDir As String In sDirList
            If Not IO.Directory.Exists(xDir) Then
                ShowMessageError("Le dossier " & xDir & " n'existe pas !." & vbCrLf & vbCrLf & "Il ne sera pas pris en compte.", sTitleMsgBox)
            Else
                rListDir.Add(xDir)
            End If
        Next
        sDirList = rListDir.ToArray
        Return sDirList.SelectMany(
            Function(ByVal dir As String) SearchPatter.SelectMany(Function(ByVal filter As String) IO.Directory.GetFiles(dir, filter, OptionSearch)).OrderBy(Function(ByVal filePath As String) filePath)).ToList
    End Function
    Private Function LoadImage(filename As String) As BitmapImage
        ' Returns ImageSource.
        Return New BitmapImage(New Uri("pack://application:,,,/" & filename))
    End Function
    ''' <summary>
    ''' Treats each list entry as a folder and counts its .rfa files at the top level only; missing
    ''' folders trigger DirSearch's error boxes.
    ''' </summary>
    Private Sub UpdateExplorerDatas(ListFiles As List(Of String))
        Dim sDir() As String
        Dim rFilter() As String
        Dim NbFiles As Integer

        If ListFiles.Count > 0 Then
            sDir = ListFiles.ToArray
            rFilter = {"*.rfa"}
            NbFiles = DirSearch(sDir, rFilter, SearchOption.TopDirectoryOnly).Count
        End If
    End Sub


    ''' <summary>
    ''' Opens the file with FileShare.None, which fails while any other handle is open. Any
    ''' exception, including access denied, counts as in use. A missing file returns False.
    ''' </summary>
    Public Function FileInUse(ByVal sFile As String) As Boolean
        If IO.File.Exists(sFile) Then
            Try
                Using f As New IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read,
        IO.FileShare.None)
                End Using
            Catch
                Return True
            End Try
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shared so it can be called without a window instance; shows an OK-only error box with OK as
    ''' the default result.
    ''' </summary>
    Public Shared Function ShowMessageError(ByVal Message As String, ByVal Caption As String) As MessageBoxResult
        Dim xButtons As MessageBoxButton = MessageBoxButton.OK
        Dim xImage As MessageBoxImage = MessageBoxImage.Error
        Dim xResult As MessageBoxResult = MessageBoxResult.OK
        Dim xOptions As MessageBoxOptions = MessageBoxOptions.None
        Return MessageBox.Show(Message, Caption, xButtons, xImage, xResult, xOptions)
    End Function

    Private Sub LwColumnHeader_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim column As GridViewColumnHeader = TryCast(sender, GridViewColumnHeader)
        ' The header's Tag must name a FamilyValidityItem property, such as "FileName", because it
        ' becomes the SortDescription property path.
        Dim sortBy As String = column.Tag.ToString()
        ' Removing the old arrow and clearing the sorts first keeps a single sort key and a single
        ' arrow.
        If listViewSortCol IsNot Nothing Then
            AdornerLayer.GetAdornerLayer(listViewSortCol).Remove(listViewSortAdorner)
            LwFamilies.Items.SortDescriptions.Clear()
        End If
        Dim newDir As ListSortDirection = ListSortDirection.Ascending
        ' Clicking the same header while it sorts ascending switches to descending; any other
        ' click, including a third click on that header, sorts ascending.
        If listViewSortCol Is column AndAlso listViewSortAdorner.Direction = newDir Then
            newDir = ListSortDirection.Descending
        End If

        listViewSortCol = column
        listViewSortAdorner = New SortAdorner(listViewSortCol, newDir)
        AdornerLayer.GetAdornerLayer(listViewSortCol).Add(listViewSortAdorner)
        LwFamilies.Items.SortDescriptions.Add(New SortDescription(sortBy, newDir))
    End Sub

    Private Sub CheckBox_Click(sender As Object, e As RoutedEventArgs)
        If View Is Nothing Then
            Exit Sub
        End If
        ' IsChecked is a nullable Boolean; a Nothing value takes the Else branch and clears the
        ' filter.
        If CType(sender, CheckBox).IsChecked Then
            View.Filter = Function(x As Object) (TypeOf x Is FamilyValidityItem) AndAlso (Not (CType(x, FamilyValidityItem).Status = ParseFamilyStatus.Ok))
            View.Refresh()
        Else
            View.Filter = Nothing
            View.Refresh()
        End If
        ' ItemCount follows the filtered count, so the displayed total matches the visible rows.
        ItemCount = TryCast(View, CollectionView).Count
    End Sub


    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

    Private Sub ListView_SizeChanged(sender As Object, e As SizeChangedEventArgs)
        UpdateColumnsWidth(TryCast(sender, ListView))
    End Sub

    Private Sub ListView_Loaded(sender As Object, e As RoutedEventArgs)
        UpdateColumnsWidth(TryCast(sender, ListView))
    End Sub

    ''' <summary>
    ''' Gives the last column whatever width the other columns leave, minus a 30-pixel margin,
    ''' clamped at 0. Example: ListView 800 wide with other columns at 200 and 300 gives 800−500−30
    ''' = 270.
    ''' </summary>
    Private Sub UpdateColumnsWidth(listView As ListView)
        Dim indexOfColumnToShrink = TryCast(listView.View, GridView).Columns.Count - 1

        If listView.ActualWidth = Double.NaN Then
            listView.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
        End If

        Dim totalWidth = listView.ActualWidth
        For i = 0 To TryCast(listView.View, GridView).Columns.Count - 1
            If i <> indexOfColumnToShrink Then
                totalWidth -= TryCast(listView.View, GridView).Columns(i).ActualWidth
            End If
        Next

        TryCast(listView.View, GridView).Columns(indexOfColumnToShrink).Width = If(totalWidth >= 30, totalWidth - 30, 0)
    End Sub

#Region "Implements INotifyPropertyChanged (Ajout, Edition, Suppression)"
    'Implémente l' interface INotifyPropertyChanged
    Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised by the notifying setters with the property name that XAML bindings listen for.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region


    ''' <summary>
    ''' Raised with a full file path; the code that owns the window decides what opening means.
    ''' </summary>
    Public Event OpenFile(FileName As String)
    Private Sub LwFamilies_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        ' A double-click on empty space leaves SelectedItem as Nothing, which the check below
        ' handles.
        Dim RowSelected As FamilyValidityItem = CType(CType(sender, ListView).SelectedItem, FamilyValidityItem)
        If RowSelected Is Nothing Then
            Exit Sub
        End If
        Dim fullPath As String = Path.Combine(RowSelected.Path, RowSelected.FileName)

        ' The file is checked again because it may have been moved or deleted since the list was
        ' built.
        If File.Exists(fullPath) Then
            RaiseEvent OpenFile(fullPath)
        End If
    End Sub

End Class
''' <summary>
''' A plain row of data with no change notification, so a property changed after the row is added
''' won't refresh the list. Its property names are the keys used by header sorting.
''' </summary>
Public Class FamilyValidityItem
    Public Property FileName As String
    Public Property Path As String
    Public Property Thumbnail As ImageSource
    Public Property Status As ParseFamilyStatus
    Public Property StatusText As String
End Class
End Namespace
