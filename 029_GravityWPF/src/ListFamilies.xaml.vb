' Shows the .rfa files of a folder or a given list in a WPF window, one row per file. Each
' existing file is opened through Storage to get its thumbnail, format and author; a missing file
' gets a placeholder row instead. The window is its own DataContext, and its properties raise
' PropertyChanged so bindings refresh. Clicking a column header sorts the ListView on that
' header's Tag and marks the header with a SortAdorner arrow. A checkbox shows or hides the Format
' and Auteur columns, and the last column is stretched to fill the remaining width whenever the
' list loads or resizes.
Option Compare Text

Imports Microsoft.VisualBasic
Imports System
Imports System.Linq
Imports Gravity.Win.OleStorage.StructuredStorage
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports Gravity.WPF.ImageExtention
Imports System.IO
Imports System.Collections.Generic

Namespace Gravity.WPF
    Public Class ListFamilies
        Inherits System.Windows.Window
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Header and arrow of the current sort, kept between clicks so the next click can remove
        ''' the old arrow and decide whether to reverse the direction.
        ''' </summary>
        Private listViewSortCol As GridViewColumnHeader = Nothing
        Private listViewSortAdorner As SortAdorner = Nothing
        ''' <summary>
        ''' Set by LoadFamiliesFromPath; LoadFamilies and UpdateExplorerDatas take a parameter of
        ''' the same name that hides this field.
        ''' </summary>
        Private ListFiles As List(Of String)

        ''' <summary>
        ''' Using the window itself as DataContext lets XAML bindings reach ImageHeight, ItemCount
        ''' and the other properties below.
        ''' </summary>
        Sub New()
            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Me.DataContext = Me
        End Sub

        Private Sub Window_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs)
            Me.Title = "Liste des familles importées"
            ' Goes through the property setter, so bound thumbnails pick up the 64 height.
            Me.ImageHeight = 64
            ' Starts each opening with an empty collection.
            Me.CollFamilyItem = New ObservableCollection(Of FamilyItem)
            ListFiles = New List(Of String)
        End Sub

        Private m_ColumnWidth As Integer
        Public Property ColumnWidth As Integer
            Get
                Return m_ColumnWidth
            End Get
            Set(value As Integer)
                m_ColumnWidth = value
                NotifyPropertyChanged("ColumnWidth")
            End Set
        End Property

        Private m_ImageHeight As Integer
        Public Property ImageHeight As Integer
            Get
                Return m_ImageHeight
            End Get
            Set(value As Integer)
                m_ImageHeight = value
                NotifyPropertyChanged("ImageHeight")
            End Set
        End Property

        Private m_PathFiles As String
        ''' <summary>
        ''' Unlike the other properties, this one raises no change notification.
        ''' </summary>
        Public Property PathFiles As String
            Get
                Return m_PathFiles
            End Get
            Set(value As String)
                m_PathFiles = value
            End Set
        End Property

        Private m_CollFamilyItem As ObservableCollection(Of FamilyItem)
        Public Property CollFamilyItem As ObservableCollection(Of FamilyItem)
            Get
                Return m_CollFamilyItem
            End Get
            Set(value As ObservableCollection(Of FamilyItem))
                m_CollFamilyItem = value
                NotifyPropertyChanged("CollFamilyItem")
            End Set
        End Property

        Private m_ItemCount As Integer
        ''' <summary>
        ''' Set after each non-empty load to the whole collection's size. Because the collection is
        ''' never cleared, this includes rows from earlier loads.
        ''' </summary>
        Public Property ItemCount As Integer
            Get
                Return m_ItemCount
            End Get
            Set(value As Integer)
                m_ItemCount = value
                NotifyPropertyChanged("ItemCount")
            End Set
        End Property

        ''' <summary>
        ''' Lists only files directly in the folder, not in subfolders. Directory.GetFiles throws if
        ''' the folder does not exist.
        ''' </summary>
        Public Sub LoadFamiliesFromPath(ByVal sPathFiles As String)

            PathFiles = sPathFiles
            ListFiles = Directory.GetFiles(PathFiles, "*.rfa").ToList

            If CollFamilyItem Is Nothing Then
                CollFamilyItem = New ObservableCollection(Of FamilyItem)
            End If
            ' Passes the field, so the rows come from the files just found.
            LoadFamilies(ListFiles)

        End Sub

        Public Sub LoadFamilies(ByVal ListFiles As List(Of String))


            If CollFamilyItem Is Nothing Then
                CollFamilyItem = New ObservableCollection(Of FamilyItem)
            End If

            ' An empty list changes nothing: no rows, no ItemCount update, no ItemsSource
            ' assignment.
            If ListFiles.Count > 0 Then
                For Each FamilyFile As String In ListFiles
                    If System.IO.File.Exists(FamilyFile) Then
                        Dim oStorage As New Storage(FamilyFile)
                        ' A file that Storage cannot initialize is skipped with no row and no
                        ' message.
                        If oStorage.IsInitialized = True Then
                            Dim DocInfo As String = oStorage.BasicInfo.ToString
                            Dim Miniature As ImageSource = oStorage.ThumbnailImage.GetPreviewAsImage.ToImageSource

                            ' FileName holds only the name with its extension, and Path holds its
                            ' folder.
                            CollFamilyItem.Add(New FamilyItem With {.FileName = SubPath(PathFiles, FamilyFile), .Path = System.IO.Path.GetDirectoryName(FamilyFile), .Thumbnail = Miniature, .Format = oStorage.BasicInfo.Format, .Author = oStorage.BasicInfo.Author})
                        End If
                    Else
                        ' A path that no longer exists still gets a row, with a packed red image
                        ' and empty Format and Author.
                        CollFamilyItem.Add(New FamilyItem With {.FileName = SubPath(PathFiles, FamilyFile), .Path = System.IO.Path.GetDirectoryName(FamilyFile), .Thumbnail = New BitmapImage(New System.Uri("pack://application:,,,/Gravity.WPF;component/Images/Smile_red.png")), .Format = "", .Author = ""})
                    End If
                Next
                ItemCount = CollFamilyItem.Count
                ' Reassigned on each load. It is the same collection object unless it was replaced
                ' in between.
                LwFamilies.ItemsSource = CollFamilyItem

            End If


        End Sub

        ''' <summary>
        ''' PathName is not used. For "C:\Lib\Doors\D1.rfa" the result is "D1.rfa".
        ''' </summary>
        Private Function SubPath(ByVal PathName As String, ByVal FileName As String) As String

            Return IO.Path.GetFileName(FileName)

        End Function
        ''' <summary>
        ''' Folders that do not exist are reported one message box each and then dropped. Files are
        ''' gathered from the remaining folders in the order given.
        ''' </summary>
        Private Function DirSearch(ByVal sDirList() As String,
                                   ByVal SearchPatter() As String,
                                   ByVal OptionSearch As IO.SearchOption) As List(Of String)

            Dim Result As String = String.Empty
            Dim ErreurDossier As String = "Erreur de dossier"

            'Test des dossiers :
            Dim filteredList As New List(Of String)

            For Each dirPath In sDirList
                If Not Directory.Exists(dirPath) Then
                    ShowMessageError("Le dossier " & dirPath & " n'existe pas !." & vbCrLf & vbCrLf & "Il ne sera pas pris en compte.", ErreurDossier)
                Else
                    filteredList.Add(dirPath)
                End If
            Next

            sDirList = filteredList.ToArray

            ' For each folder, results from all patterns are joined and then sorted by full path.
            ' The sort applies within each folder only, and a file matching two patterns appears
            ' twice.
            Return sDirList.SelectMany(Function(folder) SearchPatter.SelectMany(Function(pattern) Directory.GetFiles(folder, pattern, OptionSearch)).OrderBy(Function(filePath) filePath)).ToList

        End Function

        Private Function LoadImage(ByVal filename As String) As BitmapImage

            ' filename is relative to the application's resource root, for example
            ' "Images/Smile_red.png".
            Return New BitmapImage(New Uri("pack://application:,,,/" & filename))

        End Function

        ''' <summary>
        ''' Treats each entry of the list as a folder and searches only its top level for .rfa
        ''' files.
        ''' </summary>
        Private Sub UpdateExplorerDatas(ByVal ListFiles As List(Of String))

            If ListFiles.Count > 0 Then

                Dim sFiles As String() = ListFiles.ToArray

                Dim SearchedPatterns As String() = {"*.rfa"}

                Dim resultDir = DirSearch(sFiles, SearchedPatterns, System.IO.SearchOption.TopDirectoryOnly)
                Dim Found As Integer = resultDir.Count

            End If

        End Sub

        ''' <summary>
        ''' Opening with FileShare.None fails if any other handle is open. Every exception,
        ''' including denied access, is reported as True. A missing file gives False.
        ''' </summary>
        Public Function FileInUse(ByVal sFile As String) As Boolean

            Dim bResult As Boolean = False

            If Not (System.IO.File.Exists(sFile)) Then
            Else
                Try
                    Using f As New FileStream(sFile, FileMode.Open, FileAccess.Read,
                               FileShare.None)
                    End Using
                Catch
                    bResult = True
                End Try
            End If

            Return bResult

        End Function
        ''' <summary>
        ''' Modal box with only an OK button and an error icon.
        ''' </summary>
        Public Shared Function ShowMessageError(ByVal Message As String, ByVal Caption As String) As MessageBoxResult

            ' Initializes the variables to pass to the MessageBox.Show method.

            Dim button As MessageBoxButton = MessageBoxButton.OK
            Dim icon As MessageBoxImage = MessageBoxImage.Error
            Dim defaultResult As MessageBoxResult = MessageBoxResult.OK
            Dim options As MessageBoxOptions = MessageBoxOptions.None
            Return System.Windows.MessageBox.Show(Message, Caption, button, icon, defaultResult, options)

        End Function
        ''' <summary>
        ''' The header's Tag must hold the name of a property of the row items, because it becomes
        ''' the SortDescription's property name.
        ''' </summary>
        Private Sub LwColumnHeader_Click(sender As Object, e As RoutedEventArgs)

            Dim column As GridViewColumnHeader = TryCast(sender, GridViewColumnHeader)
            Dim sortBy As String = column.Tag.ToString()
            If Not (listViewSortCol Is Nothing) Then
                ' Removes the previous arrow and sort, so only one column is sorted at a time.
                Dim layer = AdornerLayer.GetAdornerLayer(listViewSortCol)

                layer.Remove(listViewSortAdorner)
                Me.LwFamilies.Items.SortDescriptions.Clear()
            End If

            Dim newDir As ListSortDirection = ListSortDirection.Ascending
            ' Clicking the same header toggles the direction; any other header starts at
            ' Ascending. For example, clicking Format three times gives ascending, descending,
            ' ascending. listViewSortAdorner is set together with listViewSortCol, so it is not
            ' Nothing here.
            If listViewSortCol Is column AndAlso listViewSortAdorner.Direction = newDir Then
                newDir = ListSortDirection.Descending
            End If

            listViewSortCol = column
            listViewSortAdorner = New SortAdorner(listViewSortCol, newDir)
            AdornerLayer.GetAdornerLayer(listViewSortCol).Add(listViewSortAdorner)
            Me.LwFamilies.Items.SortDescriptions.Add(New SortDescription(sortBy, newDir))

        End Sub

        ''' <summary>
        ''' Hides a column by setting its width to 0 and shows it again at a fixed width. An
        ''' IsChecked of Nothing takes the hiding branch.
        ''' </summary>
        Private Sub CheckBox_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)

            Dim ctrl As CheckBox = sender
            For i As Integer = 0 To (TryCast(Me.LwFamilies.View, GridView)).Columns.Count - 1
                Dim column As GridViewColumn = (TryCast(Me.LwFamilies.View, GridView)).Columns(i)

                Dim sColumnHeader As String
                If (TypeOf column.Header Is GridViewColumnHeader) Then
                    ' A header may be a GridViewColumnHeader control or plain content; both are
                    ' turned into text to compare.
                    sColumnHeader = DirectCast(column.Header, GridViewColumnHeader).Content.ToString
                Else
                    sColumnHeader = column.Header.ToString
                End If
                ' Option Compare Text makes these header matches case-insensitive.
                Select Case sColumnHeader
                    Case "Format"
                        If ctrl.IsChecked Then
                            column.Width = 75
                        Else
                            column.Width = 0
                        End If

                    Case "Auteur"
                        If ctrl.IsChecked Then
                            column.Width = 150
                        Else
                            column.Width = 0
                        End If

                End Select

            Next

        End Sub

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private Sub BtnOk_click(sender As System.Object, e As System.Windows.RoutedEventArgs)

            Me.Close()

        End Sub

        Private Sub ListView_SizeChanged(sender As Object, e As SizeChangedEventArgs)
            ' Recomputed on every resize so the last column keeps filling the list.
            UpdateColumnsWidth(TryCast(sender, ListView))
        End Sub

        Private Sub ListView_Loaded(sender As Object, e As RoutedEventArgs)
            ' Run once at load because column widths are not known before then.
            UpdateColumnsWidth(TryCast(sender, ListView))
        End Sub

        ' Updates the ListView columns widths to resize the last one.
        Private Sub UpdateColumnsWidth(lvList As ListView)
            Dim columnsCount As Integer = (TryCast(lvList.View, GridView)).Columns.Count
            Dim resizableColumnIndex As Integer = columnsCount - 1

            ' Calculate the total width which will be available for
            ' the resizable column.
            If lvList.ActualWidth = Double.NaN Then
                ' Measuring with infinite space lets the control compute its desired size.
                lvList.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
            End If
            Dim totalAvailableWidth As Double = lvList.ActualWidth

            ' Reduce the total available width for the width of the 
            ' constant columns.
            For i As Integer = 0 To (TryCast(lvList.View, GridView)).Columns.Count - 1
                ' Columns hidden at width 0 subtract nothing, so the last column grows to take
                ' their space.
                If i <> resizableColumnIndex Then
                    totalAvailableWidth -= (TryCast(lvList.View, GridView)).Columns(i).ActualWidth
                End If
            Next
            ' Set the width of the resizable column to fill the remaining space.
            TryCast(lvList.View, GridView).Columns(resizableColumnIndex).Width = If(totalAvailableWidth >= 30, totalAvailableWidth - 30, 0)

        End Sub

    End Class

    ''' <summary>
    ''' One row of the list, filled in LoadFamilies.
    ''' </summary>
    Public Class FamilyItem
        Public Property FileName As String
        Public Property Path As String
        Public Property Thumbnail As ImageSource
        Public Property Format As String
        Public Property Author As String


    End Class

    Public Class SortAdorner
        Inherits Adorner

        ''' <summary>
        ''' Shared by all arrows: a triangle 7 wide and 4 high, pointing up for ascending and down
        ''' for descending.
        ''' </summary>
        Private Shared ascGeometry As Geometry = Geometry.Parse("M 0 4 L 3.5 0 L 7 4 Z")
        Private Shared descGeometry As Geometry = Geometry.Parse("M 0 0 L 3.5 4 L 7 0 Z")

        Private _Direction As ListSortDirection
        Public Property Direction() As ListSortDirection
            Get
                Return Me._Direction
            End Get
            Set(ByVal value As ListSortDirection)
                Me._Direction = value
            End Set
        End Property

        Public Sub New(element As UIElement, dir As ListSortDirection)
            MyBase.New(element)
            Me.Direction = dir
        End Sub

        Protected Overrides Sub OnRender(drawingContext As DrawingContext)
            MyBase.OnRender(drawingContext)

            ' Headers narrower than 20 get no arrow, so it never covers a nearly collapsed column.
            If Me.AdornedElement.RenderSize.Width < 20 Then
                Return
            End If

            ' Places the arrow 15 from the right edge and centers its height of about 4
            ' vertically. For a 100 by 25 header the shift is (85, 10).
            Dim shift As New TranslateTransform(Me.AdornedElement.RenderSize.Width - 15, (Me.AdornedElement.RenderSize.Height - 5) / 2)
            drawingContext.PushTransform(shift)

            Dim shape As Geometry = ascGeometry
            If Me.Direction = ListSortDirection.Descending Then
                shape = descGeometry
            End If
            drawingContext.DrawGeometry(Brushes.Black, Nothing, shape)

            ' Undoes the PushTransform so later drawing on this context is not shifted.
            drawingContext.Pop()
        End Sub

    End Class

End Namespace
