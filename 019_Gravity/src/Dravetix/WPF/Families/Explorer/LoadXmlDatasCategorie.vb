' Manages category files stored as XML in one folder. The constructor resolves the folder and
' current file from registry settings, lists the XML files there and picks an images folder and
' default image. LoadDatas and SaveDatas read and write the current file with the same element
' names under a Categories root, while NewXmlCategorieFile and DelXmlCategorieFile add or remove
' files in that folder. Option Compare Text makes string = comparisons here case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Xml
Imports System.Windows
Imports System.Windows.Media.Imaging
Imports Gravity.WPF.Shared.Resources
Imports System.Drawing
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WPF.Families.Explorer.ImageExtention
Imports Gravity.WIN.Common.Provider

Namespace Gravity.WPF.Families.Explorer
Public Class LoadXmlDatasCategorie

    ''' <summary>
    ''' Order matters: registry values must be read before the fallback path is built, and
    ''' XmlFullFileName must be set before GetXmlCategorieFiles, which may create a starter file
    ''' named after it.
    ''' </summary>
    Public Sub New(ByVal sXmlFullFileName As String)
        GetRegValues()
        ' An empty or nonexistent path falls back to the registry folder and name, e.g. folder
        ' C:\Data and Categorie.xml give C:\Data\Categorie.xml.
        If String.IsNullOrEmpty(sXmlFullFileName) OrElse (Not (IO.File.Exists(sXmlFullFileName))) Then
            Me.XmlFullFileName = IO.Path.Combine(Me.XmlPathFile, Me.XmlFileName)
        Else
            Me.XmlFullFileName = sXmlFullFileName
        End If
        XmlCategoriesCollection = New ObservableCollection(Of String)()
        GetXmlCategorieFiles()
        ' This replaces the images folder read from the registry; the fallbacks are a fixed
        ' ProgramData folder, then a fixed D: folder, then My Documents.
        LocationImagesCategorie = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie"
        If Not (IO.Directory.Exists(LocationImagesCategorie)) Then
            LocationImagesCategorie = "D:\REVIT\Revit Dravetix Core\Dravetix Net Api\Dravetix.API\Images Categorie"
            If Not (IO.Directory.Exists(LocationImagesCategorie)) Then LocationImagesCategorie = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        End If
        Dim smile As String = IO.Path.Combine(LocationImagesCategorie, "Smile_N 32x32.png")
        If IO.File.Exists(smile) Then
            ' The drawing image is disposed once converted; when the file is absent, the same
            ' picture comes from the shared assembly's pack resource.
            Using smileImage = System.Drawing.Image.FromFile(smile)
                CategorieImage = smileImage.ToBitmapImage
            End Using
        Else
            CategorieImage = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/Smile_N 32x32.png"))
        End If
    End Sub

    ''' <summary>
    ''' Reads the file name, data folder and images folder settings under the FAMILIES EXPLORER key
    ''' of HKEY_LOCAL_MACHINE.
    ''' </summary>
    Private Sub GetRegValues()
        Me.XmlFileName = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "FAMILIES EXPLORER", "CategorieXmlFileName", "Categorie.xml", False)
        Me.XmlPathFile = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "FAMILIES EXPLORER", "CategorieXmlPathFile", "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\XmlDatas", False)
        LocationImagesCategorie = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "FAMILIES EXPLORER", "LocationImagesCategorie", "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie", False)
    End Sub

    Private Sub SetRegValues()
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "FAMILIES EXPLORER", "CategorieXmlFileName", Me.XmlFileName, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "FAMILIES EXPLORER", "CategorieXmlPathFile", Me.XmlPathFile, False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, "Win", "FAMILIES EXPLORER", "LocationImagesCategorie", Me.LocationImagesCategorie, False)
    End Sub

    Public Sub GetXmlCategorieFiles()
        ' Clearing first lets the method run again to refresh the list without duplicates.
        XmlCategoriesCollection.Clear()
        Try
            If Not IO.Directory.Exists(XmlPathFile) Then IO.Directory.CreateDirectory(XmlPathFile)
            ' Lists only top-level .xml files and skips inaccessible entries; the sequence is
            ' lazy, so Count and the loop below each walk the folder.
            XmlCategoriesFiles = Microsoft.IO.Directory.EnumerateFiles(XmlPathFile, "*.xml", New Microsoft.IO.EnumerationOptions With {.IgnoreInaccessible = True, .RecurseSubdirectories = False})
            If XmlCategoriesFiles.Count > 0 Then
                For Each FileName In XmlCategoriesFiles
                    Dim fullName = IO.Path.GetFullPath(FileName)
                    Dim FileNameWithoutExtension = IO.Path.GetFileNameWithoutExtension(FileName)
                    ' Names are kept without extension, e.g. Base.xml is listed as Base; the
                    ' create and delete methods add .xml back.
                    XmlCategoriesCollection.Add(FileNameWithoutExtension)
                Next
            Else
                ' An empty folder gets a starter file in XmlPathFile named after XmlFullFileName,
                ' e.g. D:\Other\Categorie.xml creates Categorie.xml here and lists Categorie.
                Me.NewXmlCategorieFile(IO.Path.GetFileName(XmlFullFileName))
                XmlCategoriesCollection.Add(IO.Path.GetFileNameWithoutExtension(XmlFullFileName))
            End If
        Catch ex As Exception
            ' After a failure the list keeps whatever names were added before it.
            ShowMessageError($"Une erreur c'est produite lors de la création d'une Catégorie' !.{vbCrLf}{ex.Message}", "Crée une Catégorie")
        End Try
    End Sub

    Property XmlCategoriesFiles As IEnumerable(Of String)
    Property XmlCategoriesCollection As ObservableCollection(Of String)
    Property XmlFileName As String
    Property XmlPathFile As String
    ''' <summary>
    ''' The file LoadDatas reads and SaveDatas overwrites; it can lie outside XmlPathFile when the
    ''' constructor received it.
    ''' </summary>
    Property XmlFullFileName As String
    Property LocationImagesCategorie As String
    Property ImageName As String
    Property CategorieImage As BitmapImage

    ''' <summary>
    ''' Reads each direct CategorieItem child of the root; a missing child element makes item(...)
    ''' return Nothing, and that exception, like one from a missing or malformed file, reaches the
    ''' caller.
    ''' </summary>
    Public Function LoadDatas() As ObservableCollection(Of Provider.CategorieItem)
        Dim DataCategorie = New ObservableCollection(Of CategorieItem)
        Dim document As XmlDocument = New XmlDocument()
        document.Load(XmlFullFileName)
        Dim nodes As XmlNodeList = document.DocumentElement.SelectNodes("CategorieItem")
        For Each item As XmlNode In nodes
            ' Inside the initializer, .Categorie, .Description and .ImageName refer to values
            ' assigned just above, so DisplayMember becomes e.g. "A : B" and the image is resolved
            ' from the name; the stored DisplayMember is ignored, and Convert.ToBoolean accepts
            ' True or False in any case, matching what WriteCategoriesNodes writes.
            DataCategorie.Add(New CategorieItem() With {
                   .Categorie = item("Categorie").InnerText,
                   .Description = item("Description").InnerText,
                   .DisplayMember = String.Format("{0} : {1}", .Categorie, .Description),
                   .RootFolder = item("RootFolder").InnerText,
                   .SubFolder = item("SubFolder").InnerText,
                   .IncludeSubFolder = Convert.ToBoolean(item("IncludeSubFolder").InnerText),
                   .ImageName = item("ImageName").InnerText,
                   .Image = GetCategorieImage(.ImageName)
           })
        Next
        Return DataCategorie
    End Function

    ''' <summary>
    ''' Overwrites XmlFullFileName as indented UTF-8 and returns True; after an error box it falls
    ''' through to the Boolean default False.
    ''' </summary>
    Public Function SaveDatas(Datas As ObservableCollection(Of CategorieItem)) As Boolean
        Try
            Dim XmlWrite As New XmlTextWriter(Me.XmlFullFileName, System.Text.Encoding.UTF8)
            XmlWrite.Formatting = Formatting.Indented
            With XmlWrite
                .WriteStartDocument()
                .WriteStartElement("Categories")
                Me.WriteCategoriesNodes(XmlWrite, Datas)
                .WriteEndDocument()
                .Close()
            End With
            Return True
        Catch ex As Exception
            ShowMessageError($"Une erreur c'est produite lors de la sauvegarde des Datas !.{vbCrLf}{ex.Message}", "Sauvegarde les Datas")
        End Try
    End Function

    Private Sub CtrlFolderXmlFilesCategorie()
        Return
    End Sub

    ''' <summary>
    ''' Writes one CategorieItem element per entry with the child names LoadDatas reads; Image is
    ''' never written, and DisplayMember is left empty because loading rebuilds it.
    ''' </summary>
    Private Sub WriteCategoriesNodes(ByRef XmlWrite As XmlTextWriter, Collection As ObservableCollection(Of CategorieItem))
        For idx = 0 To Collection.Count - 1
            Dim Data = Collection(idx)
            With XmlWrite
                .WriteStartElement("CategorieItem")

                .WriteElementString("Categorie", Data.Categorie)
                .WriteElementString("Description", Data.Description)
                .WriteElementString("DisplayMember", String.Empty)
                .WriteElementString("RootFolder", Data.RootFolder)
                .WriteElementString("SubFolder", Data.SubFolder)
                .WriteElementString("IncludeSubFolder", Data.IncludeSubFolder.ToString)
                .WriteElementString("ImageName", Data.ImageName)
                .WriteEndElement()
            End With
        Next
    End Sub

    ''' <summary>
    ''' Creates or overwrites a file in XmlPathFile holding one placeholder category, e.g. Test
    ''' becomes Test.xml; returns False after an error box.
    ''' </summary>
    Public Function NewXmlCategorieFile(NewXmlFileName As String) As Boolean
        If Not NewXmlFileName.EndsWith(".xml") Then NewXmlFileName = $"{NewXmlFileName}.xml"
        Try
            Dim XmlWrite As New XmlTextWriter(IO.Path.Combine(Me.XmlPathFile, NewXmlFileName), System.Text.Encoding.UTF8)
            XmlWrite.Formatting = Formatting.Indented
            With XmlWrite
                .WriteStartDocument()
                .WriteStartElement("Categories")
                Me.WriteCategoriesNodes(XmlWrite, NewDataCategorie())
                .WriteEndDocument()
                .Close()
            End With
            Return True
        Catch ex As Exception
            ShowMessageError($"Une erreur c'est produite lors d'une nouvelle Catégorie' !.{vbCrLf}{ex.Message}", $"Nouvelle Catégorie")
        End Try
    End Function

    ''' <summary>
    ''' Image stays in memory only, so it being unset while the constructor is still running does
    ''' not change the written file.
    ''' </summary>
    Private Function NewDataCategorie() As ObservableCollection(Of CategorieItem)
        Dim DataCategorie = New ObservableCollection(Of Provider.CategorieItem)
        Dim CategorieItem As New Provider.CategorieItem
        With CategorieItem
            .Categorie = "Nom de la Categorie"
            .Description = "Nouvelle Catégorie"
            .DisplayMember = String.Format("{0} : {1}", .Categorie, .Description)
            .RootFolder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            .SubFolder = ""
            .IncludeSubFolder = False
            .ImageName = "Smile_N 32x32.png"
            .Image = CategorieImage
        End With
        DataCategorie.Add(CategorieItem)
        Return DataCategorie
    End Function

    ''' <summary>
    ''' Returns True only when the file existed and the user confirmed; a missing file, a No answer
    ''' or an error gives False.
    ''' </summary>
    Public Function DelXmlCategorieFile(XmlFileName As String) As Boolean
        Try
            If Not XmlFileName.EndsWith(".xml") Then XmlFileName = $"{XmlFileName}.xml"
            ' This local shadows the property, so deleting never changes the loaded file path.
            Dim XmlFullFileName = IO.Path.Combine(Me.XmlPathFile, XmlFileName)
            If IO.File.Exists(XmlFullFileName) Then
                If MessageBox.Show($"Voulez-vous vraiment supprimer cette Catégorie ?.", $"Supprime une catégorie", MessageBoxButton.YesNo, MessageBoxImage.Warning) = MessageBoxResult.Yes Then
                    IO.File.Delete(XmlFullFileName)
                    Return True
                End If
            End If
        Catch ex As Exception
            ShowMessageError($"Une erreur c'est produite lors de la supression d'une Catégorie !.{vbCrLf}{ex.Message}", $"Supprime une Catégorie")
        End Try
    End Function

    ''' <summary>
    ''' Starts from the embedded default; a file from LocationImagesCategorie replaces it only when
    ''' folder and file both exist, a missing folder makes it try the assembly folder, and any
    ''' exception keeps the default. An empty ImageName combines to the folder itself, which is not
    ''' a file, so the default stays.
    ''' </summary>
    Private Function GetCategorieImage(ImageName As String) As BitmapImage
        Dim AssemblyPath = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
        Dim img = Global.Gravity.WPF.Shared.Resources.Resources.Smile_N_32x32.ToBitmapImage
        Try
            If Not String.IsNullOrEmpty(LocationImagesCategorie) Then
                If IO.Directory.Exists(LocationImagesCategorie) Then
                    If IO.File.Exists(IO.Path.Combine(LocationImagesCategorie, ImageName)) Then
                        img = New BitmapImage(New Uri(IO.Path.Combine(LocationImagesCategorie, ImageName)))
                    End If
                Else
                    img = New BitmapImage(New Uri(IO.Path.Combine(AssemblyPath, ImageName)))
                End If
            End If
        Catch ex As Exception
        End Try
        Return img
    End Function

    Function ExistCategorieName(ByVal DataCategorie As ObservableCollection(Of CategorieItem), CategorieName As String) As Boolean
        ' Under Option Compare Text this match is case-insensitive, so abc and ABC are the same
        ' name; an empty collection gives False.
        Return DataCategorie.Any(Function(item) item.Categorie = CategorieName)
    End Function

    Public Shared Function ShowMessageError(Message As String, Caption As String) As MessageBoxResult
        Return MessageBox.Show(Message, Caption, MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK, MessageBoxOptions.None)
    End Function
    ''' <summary>
    ''' The Yes/No helpers default to No, so pressing Enter declines.
    ''' </summary>
    Public Shared Function ShowMessageContinuous(Message As String, Caption As String) As MessageBoxResult
        Return MessageBox.Show(Message, Caption, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.None)
    End Function
    Public Shared Function ShowMessageFindFolder(Message As String, Caption As String) As MessageBoxResult
        Return MessageBox.Show(Message, Caption, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.None)
    End Function
    Public Shared Function ShowMessageQuestionYesNo(Message As String, Caption As String) As MessageBoxResult
        Return MessageBox.Show(Message, Caption, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No, MessageBoxOptions.None)
    End Function
    Public Shared Function ShowMessageWarningYesNo(Message As String, Caption As String) As MessageBoxResult
        Return MessageBox.Show(Message, Caption, MessageBoxButton.YesNo, MessageBoxImage.Warning, MessageBoxResult.No, MessageBoxOptions.None)
    End Function

End Class
End Namespace
