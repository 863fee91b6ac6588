#Region " Imports "

Imports PREVIEW = Autodesk.Revit.DB.Element
Imports DB = Autodesk.Revit.DB
Imports UI = Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports System.Windows.Forms
Imports System.Windows.Media.Imaging
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
#End Region 'Imports

''' <summary>
''' Saves a 32x32 preview of the picked element's type as a PNG file, then opens it. The model is
''' not changed.
''' </summary>
<Transaction(TransactionMode.Manual)>
Friend Class CmdPreviewImage32
    Implements Autodesk.Revit.UI.IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        'Acces Objet UIApplication and Application
        Dim uiapp = commandData.Application
        Dim uidoc As Autodesk.Revit.UI.UIDocument = uiapp.ActiveUIDocument
        Dim doc As DB.Document = uidoc.Document
        Dim collector As New DB.FilteredElementCollector(doc)
        Dim selected_elmt As DB.Element = Nothing
        Dim actualPrevieew As System.Drawing.Bitmap
        Dim encoder As PngBitmapEncoder

        Try
            ' Pressing Esc raises OperationCanceledException, which is reported as Cancelled
            ' rather than as a failure.
            Dim selected_ref = uidoc.Selection.PickObject(Autodesk.Revit.UI.Selection.ObjectType.Element, "S'il vous plaît choisir un élément")
            selected_elmt = uidoc.Document.GetElement(selected_ref)
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try

        '
        ' get element type of the selected element
        '
        Dim typeId As DB.ElementId = selected_elmt.GetTypeId()
        ' The preview below is read from the picked element's ElementType.
        Dim elType As DB.ElementType = TryCast(doc.GetElement(typeId), DB.ElementType)
        If elType Is Nothing Then
            message = "L'élément choisi n'a pas de type."
            Return Autodesk.Revit.UI.Result.Failed
        End If

        ' Pixel size of the saved image.
        Dim imageSize As New System.Drawing.Size(32, 32)
        '
        ' Create thumbimage and encode it into png
        '

        'on charge l"image depuis Revit
        actualPrevieew = elType.GetPreviewImage(imageSize)

        'le jpeg ne fonctionne pas => pb de codage avec le bitmapEncoder
        '
        Dim jpegImgEncoder As New JpegBitmapEncoder
        jpegImgEncoder.Frames.Add(BitmapFrame.Create(ConvertBitmapToBitmapSource(actualPrevieew)))
        jpegImgEncoder.QualityLevel = 100
        '
        'A NOTER: L'image IED est si petite qu'avec jpeg elle apparait complètement noire!
        '
        encoder = New PngBitmapEncoder()
        encoder.Frames.Add(BitmapFrame.Create(ConvertBitmapToBitmapSource(actualPrevieew)))

        '
        'Dialogue avec le user pour avoir le nom du fichier image *.png à générer
        '
        Dim dialogueResult As DialogResult = DialogResult.No
        ' SaveFileName sets dialogueResult through ByRef. Only OK leads to a file being written.
        Dim imageFilename As String = SaveFileName(String.Empty, "Element.png", dialogueResult)

        If dialogueResult = DialogResult.OK Then
            '
            'Génération de l'image
            '
            Dim fileStream As New FileStream(imageFilename, FileMode.Create, FileAccess.Write)
            encoder.Save(fileStream)
            fileStream.Close()

            '
            ' lets open up the image with the default image handler
            '
            Diagnostics.Process.Start(imageFilename)
        Else
            Return Autodesk.Revit.UI.Result.Cancelled
        End If
        Return Autodesk.Revit.UI.Result.Succeeded

    End Function

    ''' <summary>
    ''' Available only when a project document is open, not in the family editor.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As Autodesk.Revit.UI.UIApplication, selectedCategories As DB.CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable
        'Acces Objet UIApplication and Application
        Return applicationData.ActiveUIDocument IsNot Nothing AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

    '
    ' This function converts a GDI+ Bitmap into a WPF BitmapSource. The BitmapSource can then be rendered in WPF
    '
    Private Shared Function ConvertBitmapToBitmapSource(bmp As System.Drawing.Bitmap) As System.Windows.Media.Imaging.BitmapSource
        ' Int32Rect.Empty converts the whole bitmap.
        Dim hBitmap As IntPtr = bmp.GetHbitmap()
        Try
            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(hBitmap, IntPtr.Zero, System.Windows.Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(hBitmap)
        End Try
    End Function

    Private Declare Function DeleteObject Lib "gdi32.dll" (hObject As IntPtr) As Boolean

    ''' <summary>
    ''' 200x200 preview of the element's type for WPF display; the element must have an ElementType.
    ''' </summary>
    Public Shared Function GetPreviewImage(uidoc As Autodesk.Revit.UI.UIDocument, e As DB.Element) As System.Windows.Media.Imaging.BitmapSource

        ' get element type of the selected element
        Dim doc As DB.Document = uidoc.Document
        Dim typeId As DB.ElementId = e.GetTypeId()
        Dim elType As DB.ElementType = TryCast(doc.GetElement(typeId), DB.ElementType)

        Dim imageSize As New System.Drawing.Size(200, 200)

        Return ConvertBitmapToBitmapSource(elType.GetPreviewImage(imageSize))

    End Function

    ''' <summary>
    ''' Same 200x200 preview, taken directly from a given type.
    ''' </summary>
    Public Shared Function GetPreviewImage(eType As DB.ElementType) As System.Windows.Media.Imaging.BitmapSource

        Dim imageSize As New System.Drawing.Size(200, 200)

        Return ConvertBitmapToBitmapSource(eType.GetPreviewImage(imageSize))

    End Function

#Region "Save file name"
    ''' <summary>
    ''' Returns the chosen path, or an empty string unless OK is pressed; DialogResult carries the
    ''' button. A missing or empty InitPath falls back to the shared Pictures folder.
    ''' </summary>
    Private Function SaveFileName(InitPath As String, InitFileName As String, ByRef DialogResult As DialogResult) As String
        Dim rtnPath As String = String.Empty

        Dim initialDirectory As Environment.SpecialFolder = Environment.SpecialFolder.CommonPictures
        Dim filter As String = "txt files (*.png)|*.png|All files (*.*)|*.*"
        If Not Directory.Exists(InitPath) Then
            InitPath = Environment.GetFolderPath(initialDirectory)
        End If

        ' Pour sauvegarder le Dialogue 
        Dim FileDialog As New SaveFileDialog()


        FileDialog.InitialDirectory = InitPath
        FileDialog.Filter = filter
        ' FilterIndex is 1-based, so 1 selects the PNG entry.
        FileDialog.FilterIndex = 1

        FileDialog.FileName = InitFileName

        DialogResult = FileDialog.ShowDialog()

        If DialogResult = System.Windows.Forms.DialogResult.OK Then
            rtnPath = FileDialog.FileName
        End If

        FileDialog = Nothing

        Return rtnPath

    End Function
#End Region

End Class
