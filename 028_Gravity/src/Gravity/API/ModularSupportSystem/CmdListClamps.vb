' Lists the clamp types loaded in the active project and shows them in a WPF picker owned by the
' Revit main window. Execute gathers pipe accessory family symbols whose Api_Type parameter equals
' CLAMP, then builds two collections for the dialog: one item per family with a preview thumbnail,
' and one item per symbol with its model and description. PassesFilter, GetFisBuiltInParameters
' and ToBitmapImage feed that loop. IsCommandAvailable keeps the command out of the family editor.
' Option Compare Text makes every = string comparison here case-insensitive, so "clamp" also
' passes the filter.
Option Compare Text

#Region "Imports"
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.WPF
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Windows.Interop
Imports System.Windows.Media.Imaging
#End Region

Namespace Gravity.API.ModularSupportSystem
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)>
<Autodesk.Revit.Attributes.Regeneration(Autodesk.Revit.Attributes.RegenerationOption.Manual)>
<Autodesk.Revit.Attributes.Journaling(Autodesk.Revit.Attributes.JournalingMode.NoCommandData)>
Public Class CmdListClamps
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability
    Private m_doc As Document
    ''' <summary>
    ''' Holds the dialog of the current run; a new window is created on each Execute.
    ''' </summary>
    Private WithEvents m_ObjListClamp As ListFamiliesClamps

    Public Function Execute(commandData As Autodesk.Revit.UI.ExternalCommandData, ByRef message As String, elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim doc As Document = uiDoc.Document
        m_doc = doc

        'Obtain first the Collection of Clamps(Family)
        Dim CollFamilyItem As New ObservableCollection(Of FamilyClampItem)
        Dim CollSymbolItem As New ObservableCollection(Of SymbolClampItem)
        ' Narrows the collector to family types in the pipe accessory category, so loaded families
        ' that are not types are left out.
        Dim ElementType = New FilteredElementCollector(doc).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_PipeAccessory)

        Dim eClampSymbols As List(Of FamilySymbol) = ElementType.Cast(Of FamilySymbol)().Where(Function(e) PassesFilter(e, "CLAMP")).ToList()

        For Each dr In eClampSymbols
            Dim objFamilyItem As New Gravity.WPF.FamilyClampItem
            objFamilyItem.IdFamily = dr.Family.Id.Value
            objFamilyItem.FamilyName = dr.Family.Name
            Using preview As System.Drawing.Bitmap = dr.GetPreviewImage(New System.Drawing.Size(200, 200))
                objFamilyItem.Thumbnail = ToBitmapImage(preview)
            End Using
            ' Where(...).FirstOrDefault gives Nothing when no item has this family id yet, so
            ' Contains is False and the item is added. Only the first symbol met for a family adds
            ' a family item, and that symbol supplies the thumbnail.
            If (Not CollFamilyItem.Contains(CollFamilyItem.Where(Function(e) e.IdFamily = dr.Family.Id.Value).FirstOrDefault())) Then CollFamilyItem.Add(objFamilyItem)

            Dim ObjSymbolItem As New Gravity.WPF.SymbolClampItem
            ObjSymbolItem.IdFamily = dr.Family.Id.Value
            ObjSymbolItem.IdFamilySymbol = dr.Id.Value
            ObjSymbolItem.FamilySymbolName = dr.Name
            ' When the symbol has no such parameter, the helper returns an empty string and the
            ' text reads "Model : ".
            ObjSymbolItem.Model = $"Model : {GetFisBuiltInParameters(dr, BuiltInParameter.ALL_MODEL_MODEL)}"
            ObjSymbolItem.Description = $"Description : {GetFisBuiltInParameters(dr, BuiltInParameter.ALL_MODEL_DESCRIPTION)}"
            CollSymbolItem.Add(ObjSymbolItem)
        Next

        Try
            m_ObjListClamp = New ListFamiliesClamps
            ' Setting the owner to Revit's main window handle keeps the modal dialog in front of
            ' Revit.
            Dim interopHelper = New WindowInteropHelper(m_ObjListClamp)
            interopHelper.Owner = uiApp.MainWindowHandle
            With m_ObjListClamp
                .CollFamilyItem = CollFamilyItem
                .CollSymbolItem = CollSymbolItem
                Dim ownerHandle = uiApp.MainWindowHandle
                ' ShowDialog blocks until the window closes; True means the user accepted, while
                ' False or Nothing skips reading the selection.
                Dim result As Boolean? = .ShowDialog()
                If result = True Then

                    Dim selectedFamily = m_ObjListClamp.SelectedItemFamily
                    Dim selectedSymbol = m_ObjListClamp.SelectedItemSymbol

                End If
            End With
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Autodesk.Revit.UI.Result.Cancelled
        End Try
        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    ' Vérifie si la valeur de "API_Type" correspond
    Private Function PassesFilter(e As FamilySymbol, ApiTypeValue As String) As Boolean
        ' Vérifie si le paramètre "API_Type" existe
        Dim paramApiTypeCollection = e.GetParameters("Api_Type")

        ' LookupParameter finds a parameter by name. If it finds none, the loop below compares
        ' every definition name, which Option Compare Text makes case-insensitive.
        Dim paramApiType As Parameter = e.LookupParameter("Api_Type")
        If paramApiType IsNot Nothing Then
            ' Vérifie si la valeur du paramètre "API_Type" correspond
            Return (paramApiType.AsString() = ApiTypeValue)
        End If

        For Each p As Parameter In e.Parameters
            If p.Definition.Name = "Api_Type" Then
                ' A parameter with no string value gives Nothing, which compares as an empty
                ' string and fails against "CLAMP".
                Return p.AsString() = ApiTypeValue
            End If
        Next
        Return False
    End Function

    'Donne accès au paramètre du symbol
    Private Function GetFisBuiltInParameters(Fs As FamilySymbol, Bip As BuiltInParameter) As String
        ' Stays empty when the symbol or the built-in parameter is missing.
        Dim resu As String = String.Empty
        If Fs IsNot Nothing Then
            Dim param = Fs.get_Parameter(Bip)
            If param IsNot Nothing Then
                resu = param.AsValueString
                resu = param.AsString
            End If
        End If
        Return resu
    End Function

    Private Function ToBitmapImage(sBitmap As System.Drawing.Bitmap) As System.Windows.Media.Imaging.BitmapImage
        Dim bmp As New System.Windows.Media.Imaging.BitmapImage
        If sBitmap IsNot Nothing Then
            ' The GDI+ bitmap is written as PNG to a memory stream that WPF can decode.
            Using rawStream As New MemoryStream()
                sBitmap.Save(rawStream, System.Drawing.Imaging.ImageFormat.Png)
                rawStream.Position = 0
                bmp.BeginInit()
                bmp.StreamSource = rawStream
                ' OnLoad decodes the pixels during EndInit, so the image still works after the
                ' Using block disposes the stream.
                bmp.CacheOption = BitmapCacheOption.OnLoad
                bmp.EndInit()
                ' Freezing makes the image read-only, so it can be used from other threads.
                bmp.Freeze()
            End Using
        End If
        ' A null preview gives an uninitialised BitmapImage instead of Nothing.
        Return bmp
    End Function

    ''' <summary>
    ''' Sets up the caller's TaskDialog as an error box that cannot be cancelled, with a fixed Id,
    ''' then shows it and returns the button pressed.
    ''' </summary>
    Private Overloads Function ShowErrorDialog(ByVal message As String, ByRef td As TaskDialog) As TaskDialogResult
        Dim result As TaskDialogResult
        With td
            .Id = "{1D428560-6072-4014-829F-12F8E6988566}"
            .MainIcon = TaskDialogIcon.TaskDialogIconError
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainContent = message
        End With

        result = td.Show()
        Return result
    End Function

    ''' <summary>
    ''' Same setup as the error dialog but with an information icon, a main instruction taken from
    ''' title and its own Id.
    ''' </summary>
    Private Overloads Function ShowInfosDialog(ByVal title As String, ByVal message As String, ByRef td As TaskDialog) As TaskDialogResult
        Dim result As TaskDialogResult
        With td
            .Id = "{15c94451-5ec2-4f93-b806-33c72977bf1b}"
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = title
            .MainContent = message
        End With

        result = td.Show()
        Return result
    End Function

    ''' <summary>
    ''' The command is enabled only when a document is open and it is a project, not a family.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

End Class
End Namespace
