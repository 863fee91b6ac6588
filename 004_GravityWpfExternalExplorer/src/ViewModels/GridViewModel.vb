' Drives two grids of family files, an explorer grid and an import grid, each backed by a
' FamilyItem collection for display and a list of file paths. Set…Datas fills a grid from paths: a
' file held open elsewhere becomes a marked placeholder row, a file the structured storage reader
' opens becomes a row with its thumbnail and format, and any other file gets no row, though its
' path is still recorded. Delete…Datas removes a row and its path together, and
' AddSelectedToImport merges the explorer selection into the import list and rebuilds that grid.
' The constructor reads the starting folder and the display options from the current user's
' registry.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Gravity.Win.Common.FilesFoldersExplorer.FileFolderExplorerUtils
Imports Gravity.Win.Common.Messages.WinMessages
Imports Gravity.Win.Common.RegistreUtils
Imports Gravity.Win.Common.RegistreUtils.CsRegistre
Imports Gravity.Win.OleStorage.StructuredStorage
Imports Gravity.Wpf.ExternalExplorer.ImageExtention.ImageExtention
Imports Gravity.Wpf.ExternalExplorer.ViewModels.Commands
Imports System.Windows
Imports System.Windows.Input

Namespace ViewModels

    ''' <summary>
    ''' View model for the explorer and import grids. Each grid keeps two parallel stores:
    ''' FamilyItem rows for display and the plain list of their paths.
    ''' </summary>
    Public Class GridViewModel
        Inherits ViewModelBase


        ''' <summary>
        ''' Rows start at 128 by 128 until a binding or caller changes them.
        ''' </summary>
        Private _RowHeightField As Double = 128D
        Private _RowWidthField As Double = 128D

        Private _AllowRecordFilteringField As Boolean

        Private _MinimizeImage As Boolean

        Private _FamilyPathName As String
        Public Property FamilyPathName() As String
            Get
                Return _FamilyPathName
            End Get
            Set(value As String)
                ' Under Option Compare Text this = ignores case, so a path that differs only in
                ' letter case is not stored and raises no notification.
                If (_FamilyPathName = value) Then
                    Return
                End If

                _FamilyPathName = value
                Me.NotifyPropertyChanged(NameOf(FamilyPathName))
            End Set
        End Property

        ''' <summary>
        ''' Starts as an empty collection from the constructor. Replacing it through the setter does
        ''' not move the CollectionChanged handler attached there.
        ''' </summary>
        Private _ExplorerFields As ObservableCollection(Of FamilyItem)
        Public Property ExplorerFields As ObservableCollection(Of FamilyItem)
            Get
                Return Me._ExplorerFields
            End Get
            Set(value As ObservableCollection(Of FamilyItem))
                Me._ExplorerFields = value
                Me.NotifyPropertyChanged(NameOf(ExplorerFields))
            End Set
        End Property

        ''' <summary>
        ''' Nothing until the first SetGridExplorerDatas call. It can hold paths that have no row,
        ''' and it can hold duplicates.
        ''' </summary>
        Private _ExplorerListFiles As List(Of String)
        Public Property ExplorerListFiles As List(Of String)
            Get
                Return Me._ExplorerListFiles
            End Get
            Set(value As List(Of String))
                Me._ExplorerListFiles = value
                Me.NotifyPropertyChanged(NameOf(ExplorerListFiles))
            End Set
        End Property

        Private _ImportFields As ObservableCollection(Of FamilyItem)
        Public Property ImportFields As ObservableCollection(Of FamilyItem)
            Get
                Return Me._ImportFields
            End Get
            Set(value As ObservableCollection(Of FamilyItem))
                Me._ImportFields = value
                Me.NotifyPropertyChanged(NameOf(ImportFields))
            End Set
        End Property

        ''' <summary>
        ''' Nothing until the first SetGridImportDatas or AddSelectedToImport call, which is why
        ''' WriteImportList and AddSelectedToImport fall back to an empty list.
        ''' </summary>
        Private _ImportListFiles As List(Of String)
        Public Property ImportListFiles As List(Of String)
            Get
                Return Me._ImportListFiles
            End Get
            Set(value As List(Of String))
                Me._ImportListFiles = value
                Me.NotifyPropertyChanged(NameOf(ImportListFiles))
            End Set
        End Property

        Public Property RowHeight As Double
            Get
                Return Me._RowHeightField
            End Get
            Set(value As Double)
                If (Me._RowHeightField = value) Then Return

                Me._RowHeightField = value
                Me.NotifyPropertyChanged(NameOf(RowHeight))
            End Set
        End Property

        Public Property RowWidth As Double
            Get
                Return Me._RowWidthField
            End Get
            Set(value As Double)
                If (Me._RowWidthField = value) Then Return
                Me._RowWidthField = value
                Me.NotifyPropertyChanged(NameOf(RowWidth))
            End Set
        End Property

        Public Property AllowRecordFiltering As Boolean
            Get
                Return Me._AllowRecordFilteringField
            End Get
            Set(value As Boolean)
                Me._AllowRecordFilteringField = value
                Me.NotifyPropertyChanged(NameOf(AllowRecordFiltering))
            End Set
        End Property

        Public Property MinimizeImage As Boolean
            Get
                Return Me._MinimizeImage
            End Get
            Set(value As Boolean)
                Me._MinimizeImage = value
                Me.NotifyPropertyChanged(NameOf(MinimizeImage))
            End Set
        End Property


        ''' <summary>
        ''' Adds one row per usable file to ExplorerFields, first emptying it when ClearDatas is
        ''' True. ListeFiles must not be Nothing. Each file is opened once to test for locks and
        ''' once more as a Storage, so a large list is read from disk twice.
        ''' </summary>
        Public Sub SetGridExplorerDatas(ListeFiles As List(Of String), ClearDatas As Boolean)
            If ClearDatas = True Then Me.ExplorerFields.Clear()

            For Each sFile As String In ListeFiles
                ' A locked file still gets a row: its path is followed by a line break and a
                ' marker, with the Smile image and an empty Format. DeleteExplorerDatas cuts the
                ' path back out of that text.
                If FileInUse(sFile) = True Then
                    Me.ExplorerFields.Add(New FamilyItem() With {.FileName = sFile & vbCrLf & "*** (En cours d'utilisation) ***",
                                                                 .Thumbnail = My.Resources.Smile.ToImageSource,
                                                                 .Format = ""})
                Else
                    Dim iStorage = New Storage(sFile)
                    ' Files the Storage cannot open add no row, yet their paths are still recorded
                    ' in ExplorerListFiles below.
                    If iStorage.IsInitialized Then
                        Dim srcDesigner As String = iStorage.BasicInfo.ToString()
                        Dim srcImage As ImageSource
                        Dim srcBitmap As Bitmap = (iStorage.ThumbnailImage).GetPreviewAsImage()
                        ' The bitmap is converted before it is disposed; disposing first would
                        ' leave nothing to convert.
                        srcImage = srcBitmap.ToImageSource
                        If srcBitmap IsNot Nothing Then srcBitmap.Dispose()

                        Me.ExplorerFields.Add(New FamilyItem() With {.FileName = sFile, .Thumbnail = srcImage, .Format = iStorage.BasicInfo.Format})
                    End If
                End If
            Next

            ' When ClearDatas is True or no list is held yet, the caller's list is kept by
            ' reference, not copied. Later removals here also change that list.
            If ClearDatas = True OrElse Me.ExplorerListFiles Is Nothing Then
                Me.ExplorerListFiles = ListeFiles
            Else
                ' Appending copies the held list into a new one, so nothing is deduplicated. For
                ' example, held [a, b] plus incoming [b, c] gives [a, b, b, c].
                Dim mergedFiles As New List(Of String)(Me.ExplorerListFiles)
                mergedFiles.AddRange(ListeFiles)
                Me.ExplorerListFiles = mergedFiles
            End If
        End Sub

        ''' <summary>
        ''' Returns True only if both the row and its path were removed. Because And does not
        ''' short-circuit, the path removal runs even when the row was not found. An empty grid or a
        ''' caught exception leaves the function's default False.
        ''' </summary>
        Public Function DeleteExplorerDatas(Item As FamilyItem) As Boolean
            If (Me.ExplorerFields.Count > 0) Then
                Try
                    ' Split at vbCrLf keeps the part before the marker, so "C:\x.rfa" plus a line
                    ' break and "*** (En cours d'utilisation) ***" maps back to "C:\x.rfa".
                    ' List.Remove drops only the first of any duplicate paths.
                    Return Me.ExplorerFields.Remove(Item) And Me.ExplorerListFiles.Remove(Item.FileName.Split({vbCrLf}, StringSplitOptions.None)(0))
                Catch ex As Exception
                    ShowMessageError("Une erreur c'est produite lors de la supression d'un élément !." & vbCrLf & ex.Message, "Erreur  Datas")
                End Try
            End If
        End Function

        Public Sub RefreshExplorerDatas()

        End Sub

        ''' <summary>
        ''' Mirrors SetGridExplorerDatas for the import grid, with the same rules for locked and
        ''' unreadable files and the same merge. ImportFields has no CollectionChanged handler.
        ''' </summary>
        Public Sub SetGridImportDatas(ListeFiles As List(Of String), ClearDatas As Boolean)
            If ClearDatas = True Then Me.ImportFields.Clear()
            For Each sFile As String In ListeFiles
                If FileInUse(sFile) = True Then
                    Me.ImportFields.Add(New FamilyItem() With {.FileName = sFile & vbCrLf & "*** (En cours d'utilisation) ***",
                                                               .Thumbnail = My.Resources.Smile.ToImageSource,
                                                               .Format = ""})
                Else
                    Dim iStorage = New Storage(sFile)
                    If iStorage.IsInitialized Then
                        Dim srcDesigner As String = iStorage.BasicInfo.ToString()
                        Dim srcImage As ImageSource
                        Dim srcBitmap As Bitmap = (iStorage.ThumbnailImage).GetPreviewAsImage()
                        srcImage = srcBitmap.ToImageSource
                        If srcBitmap IsNot Nothing Then srcBitmap.Dispose()

                        Me.ImportFields.Add(New FamilyItem() With {.FileName = sFile, .Thumbnail = srcImage, .Format = iStorage.BasicInfo.Format})
                    End If
                End If
            Next

            If ClearDatas = True OrElse Me.ImportListFiles Is Nothing Then
                Me.ImportListFiles = ListeFiles
            Else
                Dim mergedFiles As New List(Of String)(Me.ImportListFiles)
                mergedFiles.AddRange(ListeFiles)
                Me.ImportListFiles = mergedFiles
            End If
        End Sub

        ''' <summary>
        ''' Same rules as DeleteExplorerDatas, applied to the import row and the import path list.
        ''' </summary>
        Public Function DeleteImportDatas(Item As FamilyItem) As Boolean
            If (Me.ImportFields.Count > 0) Then
                Try
                    Return Me.ImportFields.Remove(Item) And Me.ImportListFiles.Remove(Item.FileName.Split({vbCrLf}, StringSplitOptions.None)(0))
                Catch ex As Exception
                    ShowMessageError("Une erreur c'est produite lors de la supression d'un élément !." & vbCrLf & ex.Message, "Erreur Datas")
                End Try
            End If
        End Function

        Public Sub RefreshImportDatas()

        End Sub

        ''' <summary>
        ''' Shows in the explorer grid the families of the sub-category whose NodePath is given.
        ''' </summary>
        Public Sub ShowFamilies(NodePath As String)
            ' ClearDatas True makes the node's files replace the grid contents rather than add to
            ' them.
            SetGridExplorerDatas(GetNodeFamilyFiles(NodePath), True)
        End Sub

        ''' <summary>
        ''' Adds the families selected in the explorer grid (SelectedDataItems) to the import list,
        ''' each path once; rows of files in use carry no path and are left out.
        ''' </summary>
        Public Sub AddSelectedToImport()
            If Me.SelectedDataItems Is Nothing Then Return
            ' Only entries that are FamilyItem count. A placeholder's FileName includes the marker
            ' text, so File.Exists rejects it; a file deleted since it was listed is rejected too.
            Dim Added = Me.SelectedDataItems.OfType(Of FamilyItem).Select(Function(f) f.FileName).Where(AddressOf File.Exists)
            ' Union keeps the current import order, drops repeats, including any already in the
            ' list, and appends new paths. For example, import [a, b] plus selected [b, c] gives
            ' [a, b, c]. The import grid is then rebuilt from scratch, reopening every file.
            SetGridImportDatas(If(Me.ImportListFiles, New List(Of String)).Union(Added).ToList(), True)
        End Sub

        ''' <summary>
        ''' Writes the import list as TempListFiles.elx, which 017's CmdLoadTempList loads into Revit;
        ''' returns the number of families written.
        ''' </summary>
        Public Function WriteImportList() As Integer
            ' When no import list exists yet, an empty list is written and 0 is returned. The
            ' count includes paths that have no row in the grid.
            Dim Files = If(Me.ImportListFiles, New List(Of String))
            DataTools.XmlDatasTools.SaveImportList(Files, GetTempListImportFile())
            Return Files.Count
        End Function

        ''' <summary>
        ''' Tries to open the file for reading with FileShare.None. Any failure, whether a lock held
        ''' by another process or denied access, counts as in use. A path that does not exist
        ''' returns False.
        ''' </summary>
        Public Function FileInUse(ByVal sFile As String) As Boolean
            Dim bInUse As Boolean = False

            If System.IO.File.Exists(sFile) Then
                Try
                    Using fs As New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.None)
                    End Using
                Catch
                    bInUse = True
                End Try
            End If

            Return bInUse
        End Function


        ''' <summary>
        ''' iStorage is always replaced, even when opening fails, so the caller can read
        ''' IsInitialized. The result is Nothing when the storage did not initialize, and the caller
        ''' owns and must dispose any bitmap returned.
        ''' </summary>
        Private Function GetPreviewImage(FileName As String, ByRef iStorage As Storage) As Bitmap
            Dim pictureImage As Bitmap = Nothing

            iStorage = New Storage(FileName)
            If iStorage.IsInitialized Then pictureImage = (iStorage.ThumbnailImage).GetPreviewAsImage()

            Return pictureImage
        End Function

        ''' <summary>
        ''' Stretches the source to exactly width by height without keeping the aspect ratio. The
        ''' source is left undisposed, and the caller owns the new bitmap.
        ''' </summary>
        Private Shared Function ResizeBitmap(ByVal SourceBmp As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
            Dim result As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(result)
                g.DrawImage(SourceBmp, 0, 0, width, height)
            End Using
            Return result
        End Function


        Private Sub FieldsOnCollectionChanged(sender As Object, notifyCollectionChangedEventArgs As NotifyCollectionChangedEventArgs)
            Select Case notifyCollectionChangedEventArgs.Action
                Case NotifyCollectionChangedAction.Add
                Case NotifyCollectionChangedAction.Remove
                Case NotifyCollectionChangedAction.Replace
                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
            End Select
        End Sub

        ''' <summary>
        ''' The collection must exist before its handler is attached, so the order of the first two
        ''' steps matters.
        ''' </summary>
        Sub New()
            Me.ExplorerFields = New ObservableCollection(Of FamilyItem)
            AddHandler Me.ExplorerFields.CollectionChanged, AddressOf FieldsOnCollectionChanged

            Me.ImportFields = New ObservableCollection(Of FamilyItem)

            GetDefaultLibrariesPath("French_INTL")

            Dim DefaultFamilyPath As String = GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "DefaultFamilyPath", String.Empty, False)
            ' A missing value or a folder that no longer exists falls back to "C:\". Otherwise
            ' "PE-DB20" is appended, so "D:\Lib" becomes "D:\Lib\PE-DB20".
            If (DefaultFamilyPath = String.Empty OrElse IO.Directory.Exists(DefaultFamilyPath) = False) Then
                FamilyPathName = "C:\"
            Else
                FamilyPathName = IO.Path.Combine(DefaultFamilyPath, "PE-DB20")
            End If

            ' The command calls GridCommandMethod with whatever parameter the view binds.
            GridCommand = New GridRelayCommand(Sub(param) GridCommandMethod(param))

            ' Both options default to False when the registry value is absent.
            Me.MinimizeImage = GetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "MinimizeImage", False)
            Me.AllowRecordFiltering = GetRegBool(RegRootKey.HKEY_CURRENT_USER, "Win", "EXTERNAL EXPLORER", "AllowRecordFiltering", False)
        End Sub

        ''' <summary>
        ''' Set by the view from the explorer grid's selection. It can hold objects of any type, so
        ''' readers filter with OfType.
        ''' </summary>
        Private SelectedDataItemsField As Object()
        Public Property SelectedDataItems As Object()
            Get
                Return Me.SelectedDataItemsField
            End Get
            Set(value As Object())
                Me.SelectedDataItemsField = value
                Me.NotifyPropertyChanged(NameOf(SelectedDataItems))
            End Set
        End Property

        Private GridCommandField As ICommand
        Public Property GridCommand As ICommand
            Get
                Return Me.GridCommandField
            End Get
            Set(value As ICommand)
                Me.GridCommandField = value
                Me.NotifyPropertyChanged(NameOf(GridCommand))
            End Set
        End Property

        Private canExecuteField As Boolean = True
        ''' <summary>
        ''' The setter raises no PropertyChanged, so a binding does not see changes made here or
        ''' through ChangeCanExecute.
        ''' </summary>
        Public Property CanExecute As Boolean
            Get
                Return canExecuteField
            End Get
            Set(ByVal Value As Boolean)
                If (canExecuteField <> Value) Then
                    canExecuteField = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Flips the flag and ignores obj. Two calls restore the original value.
        ''' </summary>
        Public Sub ChangeCanExecute(ByVal obj As Object)
            canExecuteField = Not canExecuteField
        End Sub

        Sub GridCommandMethod(parameter As Object)
            MessageBox.Show($"Clicked: {parameter.ToString}")

            Dim SelectedRows As Object() = Me.SelectedDataItems

        End Sub
    End Class
End Namespace
