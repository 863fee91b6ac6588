' Lets the user pick an element in the active project and saves a 600 by 600 preview image of that
' element's type as a PNG file, then opens the file. Execute drives the flow: pick, resolve the
' type, render, encode, ask for a file name through SaveFileName, and write.
' ConvertBitmapToBitmapSource turns each GDI+ bitmap into a WPF BitmapSource. The two shared
' GetPreviewImage overloads use the same conversion to give 200 by 200 thumbnails to other
' callers.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Architecture
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports System.Windows
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging
Imports System.Drawing

<Transaction(TransactionMode.Manual)> _
Public Class CmdPreviewImage : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uidoc As UIDocument = commandData.Application.ActiveUIDocument
        Dim doc As Document = uidoc.Document

        Dim element_ As Element = Nothing
        Dim collectorG As New FilteredElementCollector(doc)

        Try
            Dim r As Reference = uidoc.Selection.PickObject(ObjectType.Element, "S'il vous plaît choisir un élément")
            element_ = uidoc.Document.GetElement(r)
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        ' Elements without a type return an invalid id, so GetElement yields Nothing and the cast
        ' check below reports failure instead of rendering.
        Dim elementType As ElementId = element_.GetTypeId()
        Dim TypeGeneric As ElementType = TryCast(doc.GetElement(elementType), ElementType)
        If TypeGeneric Is Nothing Then
            message = "L'élément choisi n'a pas de type."
            Return Result.Failed
        End If

        Dim size As New Drawing.Size(600, 600)
        Dim bmp As Drawing.Bitmap = TypeGeneric.GetPreviewImage(size)

        Dim jpegEncoder As New System.Windows.Media.Imaging.JpegBitmapEncoder()
        jpegEncoder.Frames.Add(BitmapFrame.Create(ConvertBitmapToBitmapSource(bmp)))
        jpegEncoder.QualityLevel = 100

        Dim encode As PngBitmapEncoder = New PngBitmapEncoder
        encode.Frames.Add(BitmapFrame.Create(ConvertBitmapToBitmapSource(bmp)))
        ' Both BitmapSource frames were built before this point, so the GDI+ bitmap can be
        ' disposed without affecting the encoder.
        bmp.Dispose()

        Dim dialogResults As Forms.DialogResult = Forms.DialogResult.No
        ' An empty initial path never exists as a directory, so the dialog opens in the shared
        ' Pictures folder with "Element.png" suggested.
        Dim OpenFileName As String = SaveFileName(String.Empty, "Element.png", dialogResults)
        If dialogResults = Forms.DialogResult.OK Then
            Dim filestream As System.IO.FileStream = New System.IO.FileStream(OpenFileName, IO.FileMode.Create, IO.FileAccess.Write)
            encode.Save(filestream)
            filestream.Close()

            ' The written file is handed to Process.Start so it opens right after saving.
            System.Diagnostics.Process.Start(OpenFileName)
        Else
            Return Result.Cancelled
        End If

        Return Result.Succeeded

    End Function

    <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
    Private Shared Function DeleteObject(hObject As IntPtr) As Boolean
    End Function

    Private Shared Function ConvertBitmapToBitmapSource(bmp As Drawing.Bitmap) As BitmapSource
        ' GetHbitmap creates a GDI handle that the .NET Bitmap does not release, so the Finally
        ' block deletes it even when the conversion throws.
        Dim hBitmap As IntPtr = bmp.GetHbitmap()
        Try
            Return System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(hBitmap, IntPtr.Zero, System.Windows.Int32Rect.Empty, BitmapSizeOptions.FromEmptyOptions())
        Finally
            DeleteObject(hBitmap)
        End Try
    End Function

    ''' <summary>
    ''' Resolves the element's type and returns a 200 by 200 preview for WPF display.
    ''' </summary>
    Public Shared Function GetPreviewImage(uidoc As UIDocument, e As Element) As BitmapSource
        Dim document As Document = uidoc.Document
        Dim id As ElementId = e.GetTypeId()
        Dim t As ElementType = TryCast(document.GetElement(id), ElementType)
        Dim size As New Drawing.Size(200, 200)
        Dim bitmap__1 As Drawing.Bitmap = t.GetPreviewImage(size)

        Dim source As BitmapSource = ConvertBitmapToBitmapSource(bitmap__1)
        bitmap__1.Dispose()
        Return source
    End Function

    Public Shared Function GetPreviewImage(eType As ElementType) As BitmapSource

        Dim size As New Drawing.Size(200, 200)
        Dim bitmap__1 As Drawing.Bitmap = eType.GetPreviewImage(size)

        Dim source As BitmapSource = ConvertBitmapToBitmapSource(bitmap__1)
        bitmap__1.Dispose()
        Return source
    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Disabled when no project is open and inside the family editor.
        Return applicationData.ActiveUIDocument IsNot Nothing AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

    'Save file name.

    Private Function SaveFileName(InitPath As String, InitFileName As String, ByRef DialogResult As Forms.DialogResult) As String
        ' The ByRef DialogResult lets the caller tell a cancelled dialog apart from a chosen name;
        ' the returned name stays empty unless the user confirms.
        Dim FileName As String = String.Empty
        Dim InitSpecialFolder As Environment.SpecialFolder = Environment.SpecialFolder.CommonPictures
        Dim FilterCHAIN As String = "txt files (*.png)|*.png|All files (*.*)|*.*"
        If Not System.IO.Directory.Exists(InitPath) Then InitPath = Environment.GetFolderPath(InitSpecialFolder)

        Dim saveFile As New Forms.SaveFileDialog
        saveFile.InitialDirectory = InitPath
        saveFile.Filter = FilterCHAIN
        saveFile.FilterIndex = 1
        saveFile.FileName = InitFileName

        DialogResult = saveFile.ShowDialog

        If DialogResult = Forms.DialogResult.OK Then
            FileName = saveFile.FileName
        End If
        saveFile = Nothing
        Return FileName
    End Function
End Class
