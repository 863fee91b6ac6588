' Lists the pipe fitting types loaded in the active project in a picker form, then lets the user
' place instances of the chosen type. Execute collects every Family and keeps the symbols whose
' family category id equals a fixed constant. It fills the form stored in m_ListFamilySymbol one
' entry at a time, shows it modally, and resolves the selected UniqueId back to a FamilySymbol for
' Revit's interactive placement. Compared with the accessory command, each entry also carries the
' type's integer element id and symbol name, and AddFamilies runs after AddSymbole.
Imports System.Collections.Generic
Imports System.Drawing
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.Attributes
Imports System.Windows.Forms


<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Friend Class CmdPlacePipeFitting : Implements IExternalCommand, IExternalCommandAvailability

    ''' <summary>
    ''' Emptied right before each placement prompt.
    ''' </summary>
    Dim m_AddedElementIds As New List(Of ElementId)()
    ''' <summary>
    ''' The picker form is kept in a field and reused through Execute; a new one is created on each
    ''' run and disposed before placement.
    ''' </summary>
    Dim m_ListFamilySymbol As CFListFamilySymbol
    Const _Bic As BuiltInCategory = BuiltInCategory.OST_PipeFitting

    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData,
        ByRef message As String,
        ByVal elements As Autodesk.Revit.DB.ElementSet) _
        As Autodesk.Revit.UI.Result Implements IExternalCommand.Execute

        Dim uiapp As Autodesk.Revit.UI.UIApplication = commandData.Application
        Dim uidoc As Autodesk.Revit.UI.UIDocument = uiapp.ActiveUIDocument
        Dim doc As Document = uidoc.Document
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim documQuick As Document = doc
        ' Enum.GetName gives the enum member text "OST_PipeFitting"; the following line gives the
        ' category name from the document's own settings.
        Dim CategoryName As String = [Enum].GetName(GetType(BuiltInCategory), BuiltInCategory.OST_PipeFitting)
        Dim categoryNameBuiltInCategory As String = GetBuiltInCategoryName(doc, BuiltInCategory.OST_PipeFitting)

        Dim CollId As New FilteredElementCollector(documQuick)
        Dim ofsF As New List(Of FamilySymbol)

        ' Collects Family elements; their types are reached through each family's symbol ids.
        Dim col As ICollection(Of Element) = CollId.OfClass(GetType(Family)).ToElements()
        Dim f As Family
        For Each e As Element In col
            f = TryCast(e, Family)

            ' A family whose FamilyCategory is Nothing contributes no types.
            Dim FoCat As Category = f.FamilyCategory
            If FoCat IsNot Nothing Then
                For Each FId In f.GetFamilySymbolIds
                    Dim EL As Element = f.Document.GetElement(FId)
                    Dim Fs = TryCast(EL, FamilySymbol)
                    ' The condition depends only on the family's category id, so all of a family's
                    ' types pass together or none do.
                    If -2008049 = FoCat.Id.Value Then
                        ofsF.Add(Fs)
                    End If
                Next
            End If

        Next
        ' Created with the running Revit version number; the category names must be set before
        ' rows are added.
        m_ListFamilySymbol = New CFListFamilySymbol(commandData.Application.Application.VersionNumber, False)
        m_ListFamilySymbol.CategoryName = CategoryName
        m_ListFamilySymbol.BuiltInCategoryName = categoryNameBuiltInCategory
        Dim Cat As Category
        Dim FamilyIsShar As Boolean
        ' Each type's values are staged in the form's properties; AddSymbole and then AddFamilies
        ' commit them, so every setter has to run first.
        For Each Fs As FamilySymbol In ofsF
            Cat = Fs.Category
            FamilyIsShar = FamilyIsShared(Fs.Family)

            With m_ListFamilySymbol
                ' IntegerValue stores the element id as a 32-bit integer.
                .ElementId = Fs.Id.IntegerValue
                .UniqueId = Fs.UniqueId
                ' 200 by 200 pixel preview bitmap of the type.
                .Image = Fs.GetPreviewImage(New Size(200, 200))
                .FamilyName = Fs.FamilyName
                .SymbolName = Fs.Name
                .Model = GetFisBuiltInParameters(Fs, BuiltInParameter.ALL_MODEL_MODEL)
                .Description = GetFisBuiltInParameters(Fs, BuiltInParameter.ALL_MODEL_DESCRIPTION)
                .TypeName = Fs.Name
                ' Types of shared families are kept off the list entirely.
                If FamilyIsShar = False Then
                    .AddSymbole()
                    .AddFamilies()
                End If
            End With
        Next
        Dim FamilySymbolToPlace As FamilySymbol
        With m_ListFamilySymbol
            ' The dialog is parented to Revit's main window through the WindowHandle wrapper.
            .ShowDialog(New Gravity.WIN.Common.WindowHandle(commandData.Application.MainWindowHandle))
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                ' On OK, the form's UniqueId is resolved in the active document; an unknown id
                ' yields Nothing, and the placement step is then skipped.
                FamilySymbolToPlace = uidoc.Document.GetElement(m_ListFamilySymbol.UniqueId)
                .Dispose()
            Else
                .Dispose()
                ' Cancel or closing the form ends the command as Cancelled without placing
                ' anything.
                Return Autodesk.Revit.UI.Result.Cancelled
            End If
        End With

        If FamilySymbolToPlace IsNot Nothing Then
            'clear table for new element
            m_AddedElementIds.Clear()
            Try
                ' Escape during placement raises OperationCanceledException, which is caught so
                ' the command finishes as Succeeded.
                uidoc.PromptForFamilyInstancePlacement(FamilySymbolToPlace)
            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                'We want to exit gracefully should the user escape from this command; i.e., not pop an error
            End Try
        End If
        Return Autodesk.Revit.UI.Result.Succeeded

    End Function
    ''' <summary>
    ''' Gives String.Empty when the type is Nothing or lacks the parameter; otherwise the text
    ''' returned by AsString.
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
    ''' Shared only when FAMILY_IS_SHARED reads exactly 1; any other integer gives False.
    ''' </summary>
    Private Function FamilyIsShared(FamilyToCheck As Autodesk.Revit.DB.Family) As Boolean
        Dim familyIsType1 As Autodesk.Revit.DB.Parameter = FamilyToCheck.Parameter(BuiltInParameter.FAMILY_IS_SHARED)
        If familyIsType1.AsInteger = 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Disabled with no open document and inside the family editor.
    ''' </summary>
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
    ''' Returns the display name of the built-in category from the document's category settings.
    ''' </summary>
    Private Function GetBuiltInCategoryName(doc As Document, Bic As BuiltInCategory) As String
        Return doc.Settings.Categories.Item(Bic).Name

    End Function
End Class
