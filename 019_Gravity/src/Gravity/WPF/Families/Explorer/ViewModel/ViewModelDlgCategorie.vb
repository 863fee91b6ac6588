' View model for the dialog that edits one category. The constructor copies a CategorieItem's
' fields into bindable properties, finds the folder holding category pictures, loads the current
' picture, then builds the dialog's commands. Root and sub-folder are checked by data-annotation
' attributes, and CanApply enables OK only while the error count is zero. The browse commands
' update properties through folder and file pickers, and the last root folder is remembered in the
' registry. A PropertyChanged handler, active once IsInitialized is set at the end of
' construction, records whether any value or any path changed.
Option Compare Text

Imports System.Drawing.Imaging
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media.Imaging
Imports System.ComponentModel

Imports Microsoft.Win32

Imports Gravity.WIN.Common.FilesFolders

Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.Provider
Imports Gravity.WPF.Families.Explorer.ImageExtention
Imports System.ComponentModel.DataAnnotations


Namespace Gravity.WPF.Families.Explorer.ViewModel

    Public Class ViewModelDlgCategorie
        Inherits Gravity.WPF.Shared.ViewBase(Of ViewModelDlgCategorie)

        Public Sub New(ItemCategorie As CategorieItem)
            CategorieItem = ItemCategorie

            ' Each assignment raises PropertyChanged, but the handler ignores it because
            ' IsInitialized is still false.
            Categorie = CategorieItem.Categorie
            Description = CategorieItem.Description
            RootFolder = CategorieItem.RootFolder
            SubFolder = CategorieItem.SubFolder
            IncludeSubFolder = CategorieItem.IncludeSubFolder
            ImageName = CategorieItem.ImageName

            ' The picture folder is taken from two fixed locations in turn, falling back to the
            ' user's Documents folder when neither exists.
            LocationImagesCategorie = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie"
            If Not IO.Directory.Exists(LocationImagesCategorie) Then
                LocationImagesCategorie = "D:\Revit BelriRix Net\Revit BelriRix\BelriRix Net WPF\PctTech.WPF\Images Categorie"
                If Not IO.Directory.Exists(LocationImagesCategorie) Then LocationImagesCategorie = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            End If

            ' ImageName holds only a file name, so the picture is looked up in the picture folder;
            ' a packaged default image is used when it is not there.
            Dim PathNameImage As String = IO.Path.Combine(LocationImagesCategorie, ImageName)
            If IO.File.Exists(PathNameImage) Then
                ' The GDI+ image is disposed right after conversion, which releases the lock
                ' Image.FromFile keeps on the file.
                Using Img As System.Drawing.Image = System.Drawing.Image.FromFile(PathNameImage)
                    CategorieImage = ImageExtension.ToBitmapImage(Img)
                End Using
            Else
                CategorieImage = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/Smile_N 32x32.png"))
            End If

            GetRegValues()
            InitRelayCommand()

            ' Set last so that only edits made after construction mark DataChanged and
            ' PathsChanged.
            IsInitialized = True
            m_DataChanged = False
        End Sub

        ''' <summary>
        ''' Each command pairs an action with its Can function, and all five actions wrap their work
        ''' in Try.
        ''' </summary>
        Private Sub InitRelayCommand()

            ' Prepare EventCmd
            m_OkCmd = New Gravity.WPF.Shared.RelayCommand(
            Sub(Parameter)
            ' Values are read before the dialog closes, so Apply gets what was bound when OK was
            ' pressed.
            Dim Categorie As String = Me.Categorie
            Dim sDescription As String = Me.Description
            Dim sRootFolder As String = Me.RootFolder
            Dim sSubFolder As String = Me.SubFolder
            Dim sImageName As String = Me.ImageName
                Try
                    Dim thisDialog As Window = CType(Parameter, Window)
                    ' In WPF, setting DialogResult throws unless the window was opened with
                    ' ShowDialog; that exception is swallowed, and MsgApply then stays unchanged.
                    thisDialog.DialogResult = True
                    MsgApply = Apply(Categorie, sDescription, sRootFolder, sSubFolder, sImageName)
                    thisDialog.Close()
                Catch ex As Exception
                End Try
            End Sub, Function(p) Me.CanApply(p))

            m_CancelCmd = New Gravity.WPF.Shared.RelayCommand(
             Sub(Parameter)
                Try
                    Dim thisDialog As Window = CType(Parameter, Window)
                    If Application.Current IsNot Nothing Then
                        ' Closes the window whose DataContext is this view model. Single throws
                        ' when there is no such window or more than one; that exception is
                        ' swallowed, and the dialog stays open.
                        Dim window As Window = (From w As Window In Application.Current.Windows Where w.DataContext Is Me).Single()
                        window.Close()
                    Else
                        thisDialog.Close()
                    End If
                Catch ex As Exception
                End Try
            End Sub, Function(p) Me.CanCancel(p))

            m_FindImageCmd = New Gravity.WPF.Shared.RelayCommand(
             Sub(Parameter)
                 Dim PreviousImageName As String = ImageName
                 Try
                     ' Browse errors are reported and the dialog stays open. The previous
                     ' picture name is restored.
                     FindImage()
                 Catch ex As Exception
                     ImageName = PreviousImageName
                     MessageBox.Show(ex.Message, "Choisir une image de type png", MessageBoxButton.OK, MessageBoxImage.Error)
                 End Try
             End Sub, Function(p) Me.CanFindImage(p))

            m_FindRootFolderCmd = New Gravity.WPF.Shared.RelayCommand(
            Sub(Parameter)
                Try
                    ' FindRootFolder rethrows its errors, and they are ignored here, so no message
                    ' is shown.
                    FindRootFolder()
                Catch ex As Exception
                End Try
            End Sub, Function(p) Me.CanFindRootFolder(p))

            m_FindSubFolderCmd = New Gravity.WPF.Shared.RelayCommand(
            Sub(Parameter)
                Try
                    ' The picker actually opens at RootFolder, read inside FindSubFolder.
                    FindSubFolder(RootFolder)
                Catch ex As Exception
                End Try
            End Sub, Function(p) Me.CanFindSubFolder(p))

        End Sub

        Public ReadOnly Property AddCommand() As Gravity.WPF.Shared.RelayCommand
            Get
                ' A new command object is created on each read of this property.
                Return New Gravity.WPF.Shared.RelayCommand(Sub(execute) AddItem(), Function(canExecute) True)
            End Get
        End Property

        Public ReadOnly Property DeleteCommand() As Gravity.WPF.Shared.RelayCommand
            Get
                Return New Gravity.WPF.Shared.RelayCommand(Sub(execute) DeleteItem(), Function(canExecute) True)
            End Get
        End Property

        Public ReadOnly Property SaveCommand() As Gravity.WPF.Shared.RelayCommand
            Get
                Return New Gravity.WPF.Shared.RelayCommand(Sub(execute) SaveItem(), Function(canExecute) True)
            End Get
        End Property

        Private Sub AddItem()
        End Sub
        Private Sub DeleteItem()
        End Sub
        Private Sub SaveItem()
        End Sub

        Private Sub GetRegValues()
            Dim LocalDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        End Sub
        Public Sub SetRegValues()
        End Sub

        Private Function ApplyValuesMessage() As Boolean
            Return (MessageBox.Show("Voulez-vous vraiment sauvegarder les valeurs ?",
                                    "Sauvegarde les Préférences",
                                    MessageBoxButton.YesNo,
                                    MessageBoxImage.Warning) = MessageBoxResult.Yes)

        End Function

        Private m_CategorieItem As CategorieItem
        Public Property CategorieItem() As CategorieItem
            Get
                Return Me.m_CategorieItem
            End Get
            Set(ByVal value As CategorieItem)
                m_CategorieItem = value
                NotifyPropertyChanged("CategorieItem")
            End Set
        End Property

        ''' <summary>
        ''' Set by the PropertyChanged handler after initialization and cleared only in the
        ''' constructor.
        ''' </summary>
        Private m_DataChanged As Boolean
        Public ReadOnly Property DataChanged As Boolean
            Get
                Return m_DataChanged
            End Get
        End Property

        Private m_PathsChanged As Boolean
        ''' <summary>
        ''' Raised only for changes to RootFolder, SubFolder or IncludeSubFolder after
        ''' initialization.
        ''' </summary>
        Public ReadOnly Property PathsChanged As Boolean
            Get
                Return m_PathsChanged
            End Get
        End Property

        Private m_Categorie As String
        <Required(ErrorMessage:="Categorie : est obligatoire")>
        <StringLength(20, ErrorMessage:="Categorie : 20 caractères au maximum.")>
        Public Property Categorie() As String
            Get
                Return Me.m_Categorie
            End Get
            Set(ByVal value As String)
                Me.m_Categorie = value
                NotifyPropertyChanged("Categorie")
            End Set
        End Property

        Private m_Description As String
        <Required(ErrorMessage:="Description : est obligatoire")>
        Public Property Description() As String
            Get
                Return Me.m_Description
            End Get
            Set(ByVal value As String)
                Me.m_Description = value
                NotifyPropertyChanged("Description")
            End Set
        End Property

        Private m_RootFolder As String
        ''' <summary>
        ''' ExistPath also fails on empty text, so an empty root is reported by both Required and
        ''' ExistPath.
        ''' </summary>
        <Required(ErrorMessage:="RootFolder : est obligatoire")>
        <ExistPath(ErrorMessage:="Dossier racine : Le dossier n'existe pas !.")>
        Public Property RootFolder() As String
            Get
                Return Me.m_RootFolder
            End Get
            Set(ByVal value As String)
                Me.m_RootFolder = value
                NotifyPropertyChanged("RootFolder")
            End Set
        End Property

        Private m_SubFolder As String
        ''' <summary>
        ''' ExistSubPath reads RootFolder through reflection by this literal name, so renaming
        ''' RootFolder needs this string updated. An empty SubFolder is valid when the root exists.
        ''' </summary>
        <ExistSubPath("RootFolder", ErrorMessage:="Sous-dossier : Le sous-dossier n'existe pas !.")>
        Public Property SubFolder() As String
            Get
                Return Me.m_SubFolder
            End Get
            Set(ByVal value As String)
                Me.m_SubFolder = value
                NotifyPropertyChanged("SubFolder")
            End Set
        End Property

        Private m_IncludeSubFolder As Boolean
        Public Property IncludeSubFolder() As Boolean
            Get
                Return Me.m_IncludeSubFolder
            End Get
            Set(ByVal value As Boolean)
                Me.m_IncludeSubFolder = value
                NotifyPropertyChanged("IncludeSubFolder")
            End Set
        End Property

        Private m_LocationImagesCategorie As String
        ''' <summary>
        ''' Not notified; it is set in the constructor and read when loading or copying pictures.
        ''' </summary>
        Public Property LocationImagesCategorie() As String
            Get
                Return m_LocationImagesCategorie
            End Get
            Set(ByVal value As String)
                m_LocationImagesCategorie = value
            End Set
        End Property

        Private m_ImageName As String
        Public Property ImageName() As String
            Get
                Return Me.m_ImageName
            End Get
            Set(ByVal value As String)
                Me.m_ImageName = value
                NotifyPropertyChanged("ImageName")
            End Set
        End Property

        Private m_CategorieImage As BitmapImage
        Public Property CategorieImage() As BitmapImage
            Get
                Return Me.m_CategorieImage
            End Get
            Set(ByVal value As BitmapImage)
                Me.m_CategorieImage = value
                NotifyPropertyChanged("CategorieImage")
            End Set
        End Property

        ' Ok Button
        Private m_OkCmd As ICommand = Nothing
        ''' <summary>
        ''' Summary text written by the OK command; changes to it raise no notification.
        ''' </summary>
        Private m_MsgApply As String = String.Empty

        Public Property MsgApply() As String
            Get
                Return m_MsgApply
            End Get
            Set(ByVal value As String)
                m_MsgApply = value
            End Set
        End Property

        Public ReadOnly Property OkCommand() As ICommand
            Get
                Return m_OkCmd
            End Get
        End Property

        Public Function CanApply(Parameter As Object) As Boolean
            ' OK is enabled only when the ErrorCount inherited from the base view model is zero.
            Return (Me.ErrorCount = 0)
        End Function

        Private Function Apply(sCategorie As String, sDescription As String, sRootFolder As String, sSubFolder As String, sImageName As String) As String
            ' E.g. Portes, Bois, C:\F, Int and p.png give "Portes : Bois", then C:\F, Int and
            ' p.png, each on its own CRLF-separated line.
            Return $"{sCategorie} : {sDescription}" & vbCrLf &
                   $"{sRootFolder}" & vbCrLf &
                   $"{sSubFolder}" & vbCrLf &
                   $"{sImageName}"
        End Function

        ' Cancel Button
        Private m_CancelCmd As ICommand = Nothing
        Public ReadOnly Property CancelCommand() As ICommand
            Get
                Return m_CancelCmd
            End Get
        End Property

        Public Function CanCancel(Parameter As Object) As Boolean
            Return True
        End Function

        Private m_FindImageCmd As ICommand = Nothing
        Public ReadOnly Property FindImageCommand() As ICommand
            Get
                Return m_FindImageCmd
            End Get
        End Property

        Public Function CanFindImage(Parameter As Object) As Boolean
            Return True
        End Function

        Private m_FindRootFolderCmd As ICommand = Nothing
        Public ReadOnly Property FindRootFolderCommand() As ICommand
            Get
                Return m_FindRootFolderCmd
            End Get
        End Property

        Public Function CanFindRootFolder(Parameter As Object) As Boolean
            Return True
        End Function

        Private m_FindSubFolderCmd As ICommand = Nothing
        Public ReadOnly Property FindSubFolderCommand() As ICommand
            Get
                Return m_FindSubFolderCmd
            End Get
        End Property

        Public Function CanFindSubFolder(Parameter As Object) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Gate for the PropertyChanged handler; it is true from the end of the constructor on.
        ''' </summary>
        Public Property IsInitialized As Boolean

        Private Sub FindRootFolder()

            Dim Canceled As Boolean
            Try
                Dim StartPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                ' The last chosen root is kept per user in the registry and used as the start
                ' folder only if it still exists; otherwise Documents is used.
                Dim OldPath As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "FAMILIES EXPLORER", "LastFindPath", StartPath, False)
                If IO.Directory.Exists(OldPath) Then StartPath = OldPath
                Dim iPath As String = FileFolderWinUtils.FindPath(Canceled, "Recherche un dossier", StartPath)
                ' And evaluates both sides, and the root changes only for a non-empty path from a
                ' picker that was not cancelled.
                If iPath <> String.Empty And Not Canceled Then
                    RootFolder = iPath
                    ' A sub-folder that does not exist under the new root is cleared, so
                    ' ExistSubPath does not fail on a leftover value.
                    SubFolder = If(Not ExistSubFolder(), String.Empty, SubFolder)
                    CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, "Win", "FAMILIES EXPLORER", "LastFindPath", RootFolder, False)
                End If
            Catch ex As Exception
                ' Rethrown to the command, which ignores it.
                Throw
            End Try

        End Sub

        Private Sub FindSubFolder(StartPath As String)

            Dim Canceled As Boolean
            Try
                Dim iPath As String = FileFolderWinUtils.FindPath(Canceled, "Recherche un sous-dossier", RootFolder)
                If iPath <> String.Empty And Not Canceled Then
                    ' Stored relative to the root, e.g. root C:\Data and picked C:\Data\Fam\Int
                    ' give Fam\Int; a folder outside the root yields a path starting with "..".
                    SubFolder = Microsoft.IO.Path.GetRelativePath(RootFolder, iPath)
                End If
            Catch ex As Exception
                Throw
            End Try

        End Sub

        Private Function ExistSubFolder() As Boolean
            ' Combine with an empty SubFolder yields RootFolder, so an empty sub-folder counts as
            ' existing whenever the root does.
            Dim SubPath As String = IO.Path.Combine(RootFolder, SubFolder)
            If IO.Directory.Exists(SubPath) Then
                Return True
            Else
                Return False
            End If
        End Function

        ' Category Image
        Private Sub FindImage()

            ' The picker starts in the picture folder, and only the chosen file's name is kept in
            ' ImageName.
            Dim dlgOpen As New OpenFileDialog()
            dlgOpen.InitialDirectory = LocationImagesCategorie
            dlgOpen.Filter = "png Files|*.png|All files (*.*)|*.*"

            If (dlgOpen.ShowDialog() = True) Then

                Dim PathNameImage As String = dlgOpen.FileName
                ImageName = Path.GetFileName(PathNameImage)
                Dim FullPathNameImage As String = IO.Path.Combine(LocationImagesCategorie, ImageName)
                ' A picture chosen from the picture folder itself loads directly. One chosen from
                ' elsewhere is offered for copying there, because ImageName is always resolved
                ' against that folder.
                If IO.File.Exists(FullPathNameImage) Then
                    Using Img As System.Drawing.Image = System.Drawing.Image.FromFile(FullPathNameImage)
                        CategorieImage = ImageExtension.ToBitmapImage(Img)
                    End Using
                Else
                    Dim Question As String = $"L'image {ImageName} n'existe pas dans le dossier {LocationImagesCategorie}" & vbCrLf & vbCrLf &
                                             $"Voulez-vous copier l'image dans le dossier {LocationImagesCategorie} ?."
                    If MessageBox.Show(Question, "Choisir une image de type png", MessageBoxButton.YesNo, MessageBoxImage.Warning) = MessageBoxResult.Yes Then
                        Dim OverWrite As Boolean = True
                        ' A copy or load error propagates to the command, which restores ImageName
                        ' and shows the message.
                        File.Copy(PathNameImage, FullPathNameImage, OverWrite)
                        Using Img As System.Drawing.Image = System.Drawing.Image.FromFile(FullPathNameImage)
                            CategorieImage = ImageExtension.ToBitmapImage(Img)
                        End Using
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Notifications named Error or ErrorCount are skipped. Any other change sets DataChanged,
        ''' and a root, sub-folder or include-sub-folder change also sets PathsChanged; once raised,
        ''' both flags stay set.
        ''' </summary>
        Private Sub ViewModelDlgCategorie_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles Me.PropertyChanged
            If IsInitialized Then
                ' Option Compare Text makes these name tests case-insensitive.
                If e.PropertyName = "Error" Or
                        e.PropertyName = "ErrorCount" Then
                Else
                    m_DataChanged = True
                    Select Case e.PropertyName
                        Case "RootFolder",
                                "SubFolder",
                                "IncludeSubFolder"

                            m_PathsChanged = True
                    End Select
                End If

            End If
        End Sub
    End Class

End Namespace
