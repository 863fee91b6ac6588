' Lists the pipe accessory types loaded in the active project in a picker form, then lets the user
' place instances of the chosen type. Execute gathers every Family and keeps the symbols whose
' family category id equals a fixed constant. It loads them one by one into CFListFamilySymbol and
' shows the form modally over the Revit main window. It then resolves the chosen UniqueId back to
' a FamilySymbol and passes it to Revit's interactive placement. IsCommandAvailable turns the
' command off when no document is open or a family document is active.
Imports System.Collections.Generic
Imports System.Drawing
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports System.Windows.Forms


''' <summary>
''' liste des accessoire 
''' </summary>
''' 
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Friend Class CmdPlacePipeAccessory : Implements IExternalCommand, IExternalCommandAvailability

    ''' <summary>
    ''' Cleared just before each placement prompt so it starts empty for that run.
    ''' </summary>
    Dim m_AddedElementIds As New List(Of ElementId)()
    Const _Bic As BuiltInCategory = BuiltInCategory.OST_PipeAccessory

    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData,
        ByRef message As String,
        ByVal elements As Autodesk.Revit.DB.ElementSet) _
        As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute

        Dim uiapp As Autodesk.Revit.UI.UIApplication = commandData.Application
        Dim uidoc As Autodesk.Revit.UI.UIDocument = uiapp.ActiveUIDocument
        Dim doc As Document = uidoc.Document
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim documQuick As Document = doc
        ' Enum.GetName gives the enum member text "OST_PipeAccessory", while the next line gives
        ' the category name the document itself reports.
        Dim CategoryName As String = [Enum].GetName(GetType(BuiltInCategory), BuiltInCategory.OST_PipeAccessory)
        Dim categoryNameBuiltInCategory As String = GetBuiltInCategoryName(doc, BuiltInCategory.OST_PipeAccessory)

        Dim CollId As New FilteredElementCollector(documQuick)
        Dim ofsF As New List(Of FamilySymbol)

        ' Only Family elements are collected; their symbols are reached through GetFamilySymbolIds
        ' instead of collecting symbols directly.
        Dim col As ICollection(Of Element) = CollId.OfClass(GetType(Family)).ToElements()
        Dim f As Family
        For Each e As Element In col
            f = TryCast(e, Family)

            ' Families with no FamilyCategory are skipped together with all their types.
            Dim FoCat As Category = f.FamilyCategory
            If FoCat IsNot Nothing Then
                For Each FId In f.GetFamilySymbolIds
                    Dim EL As Element = f.Document.GetElement(FId)
                    Dim Fs = TryCast(EL, FamilySymbol)
                    ' The test reads only the family's category id, not FId, so a family's types
                    ' are either all added or all left out.
                    If -2008055 = FoCat.Id.Value Then
                        ofsF.Add(Fs)
                    End If
                Next
            End If

        Next
        ' The form receives the running Revit version number; both category names are set before
        ' any rows are added.
        Dim ListFamilySymbol As New CFListFamilySymbol(commandData.Application.Application.VersionNumber, False)
        ListFamilySymbol.CategoryName = CategoryName
        ListFamilySymbol.BuiltInCategoryName = categoryNameBuiltInCategory

        Dim Cat As Category
        Dim FamilyIsShar As Boolean
        ' Each symbol's values are written into the form's properties and then committed as one
        ' entry by AddSymbole, so every setter must run before that call.
        For Each Fs As FamilySymbol In ofsF
            Cat = Fs.Category
            FamilyIsShar = FamilyIsShared(Fs.Family)

            With ListFamilySymbol
                .UniqueId = Fs.UniqueId
                ' Requests a 200 by 200 pixel preview bitmap of the type for the picker.
                .Image = Fs.GetPreviewImage(New Size(200, 200))
                .FamilyName = Fs.FamilyName
                .Model = GetFisBuiltInParameters(Fs, BuiltInParameter.ALL_MODEL_MODEL)
                .Description = GetFisBuiltInParameters(Fs, BuiltInParameter.ALL_MODEL_DESCRIPTION)
                .TypeName = Fs.Name
                ' Types of shared families are never added to the list.
                If FamilyIsShar = False Then
                    .AddSymbole()
                End If
            End With
        Next
        Dim FamilySymbolToPlace As FamilySymbol
        With ListFamilySymbol
            ' WindowHandle wraps Revit's main window handle so the modal form is owned by Revit.
            .ShowDialog(New Gravity.WIN.Common.WindowHandle(commandData.Application.MainWindowHandle))
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                ' After OK, the form's UniqueId is taken as the user's choice; GetElement returns
                ' Nothing for an unknown unique id, and then placement is skipped.
                FamilySymbolToPlace = uidoc.Document.GetElement(ListFamilySymbol.UniqueId)
                .Dispose()
            Else
                .Dispose()
                ' Any result other than OK disposes the form and ends the command as Cancelled
                ' without placing anything.
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
        End With

        If FamilySymbolToPlace IsNot Nothing Then
            'clear table for new element
            m_AddedElementIds.Clear()
            Try
                ' The user places instances interactively; pressing Escape raises
                ' OperationCanceledException, which is swallowed so the command still ends as
                ' Succeeded.
                uidoc.PromptForFamilyInstancePlacement(FamilySymbolToPlace)
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                'We want to exit gracefully should the user escape from this command; i.e., not pop an error
            End Try
        End If
        Return Autodesk.Revit.UI.Result.Succeeded

    End Function
    ''' <summary>
    ''' Returns String.Empty when the symbol is Nothing or has no such built-in parameter; otherwise
    ''' the value ends up being the parameter's AsString result.
    ''' </summary>
    Private Function GetFisBuiltInParameters(Fs As FamilySymbol, Bip As BuiltInParameter) As String

        Dim Val As String = String.Empty
        If Fs IsNot Nothing Then
            Dim aParam As Autodesk.Revit.DB.Parameter = Fs.Parameter(Bip)
            If aParam IsNot Nothing Then
                Val = aParam.AsValueString()
                Val = aParam.AsString()
            End If
        End If
        Return Val

    End Function
    ''' <summary>
    ''' FAMILY_IS_SHARED is read as an integer: 1 counts as shared, and every other value counts as
    ''' not shared.
    ''' </summary>
    Private Function FamilyIsShared(FamilyToCheck As Autodesk.Revit.DB.Family) As Boolean
        Dim familyIsType1 As Autodesk.Revit.DB.Parameter = FamilyToCheck.Parameter(BuiltInParameter.FAMILY_IS_SHARED)
        If familyIsType1.AsInteger = 1 Then
            Return True
        End If
        Return False
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication,
                                       ByVal selectedCategories As CategorySet) _
                                        As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            Return applicationData.ActiveUIDocument.Document.IsFamilyDocument = False
        End If
    End Function
    ''' <summary>
    ''' Looks up the category by its built-in enum in the document settings and returns its Name,
    ''' which is used as the form's label.
    ''' </summary>
    Private Function GetBuiltInCategoryName(doc As Document, Bic As BuiltInCategory) As String
        Return doc.Settings.Categories.Item(Bic).Name

    End Function
End Class
