' Lets the user pick one plumbing-fixture type from a list dialog and place instances of it in the
' active project. Execute collects the families whose category matches the class's fixed built-in
' category and expands each into its types. It loads every type's preview, names and model and
' description parameters into the picker, adding only types from non-shared families. The
' selection returns as a unique id, which is resolved back to a type and passed to Revit's
' placement prompt. A cancelled dialog ends the command as Cancelled.
#Region "Namespaces"
Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Linq

Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Plumbing

Imports System.Drawing
Imports System.Windows.Forms

Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Controls

Imports Gravity.WPF.UI.Controls.SymbolsList.CF
Imports Gravity.WIN.Common



#End Region ' Namespaces

 
<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.NoCommandData)> _
Class CmdPlacePlumbingFixture
    Implements IExternalCommand, IExternalCommandAvailability

    Public Sub New()

    End Sub

    Dim m_AddedElementIds As New List(Of ElementId)

    ''' <summary>
    ''' Drives both the family filter and the category labels given to the form; changing it
    ''' retargets the whole command.
    ''' </summary>
    Const _Bic As BuiltInCategory = BuiltInCategory.OST_PlumbingFixtures  '-2001160

    Public Function Execute( _
        ByVal commandData As ExternalCommandData, _
        ByRef message As String, _
        ByVal elements As ElementSet _
    ) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute


        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim doc As Document = uidoc.Document
        Dim app As ApplicationServices.Application = uiapp.Application


        'Cmd param

        Dim CatName As String = System.Enum.GetName(GetType(BuiltInCategory), _Bic) 'Sanitary 2000 - Plumbing Fixtures -2001160
        ' CatName is the enum identifier, for example "OST_PlumbingFixtures", while BicName is the
        ' category name from the document's settings.
        Dim BicName As String = GetBuiltInCategoryName(doc, _Bic)

        'liste FamilySymbol from visible catName
        Dim fi As New FilteredElementCollector(doc)
        Dim FamilySymbols As New List(Of FamilySymbol)

        ' Collects every Family element, and the category test happens per family in the loop
        ' below.
        Dim families As ICollection(Of Element) = fi.OfClass(GetType(Family)).ToElements()

        For Each e As Element In families
            Dim fami As Family = TryCast(e, Family)
            Dim famCat As Category = fami.FamilyCategory
            ' Families without a FamilyCategory are skipped.
            If famCat IsNot Nothing Then
                Dim fTypes As ISet(Of ElementId) = fami.GetFamilySymbolIds()
                ' Only families whose category id equals this exact built-in category contribute
                ' their types.
                If _Bic = famCat.Id.IntegerValue Then
                    For Each fTypeId As ElementId In fTypes
                        Dim fs As FamilySymbol = TryCast(fami.Document.GetElement(fTypeId), FamilySymbol)
                        FamilySymbols.Add(fs)
                    Next
                End If
            End If
        Next


        'color symbol
        Dim FamSymbForm As New CFListFamilySymbol(uiapp.Application.VersionNumber, False)
        FamSymbForm.CategoryName = CatName
        FamSymbForm.BuiltInCategoryName = BicName

        FamSymbForm.CategoryName = CatName

        Dim FamSym As FamilySymbol

        ' FamSym is the loop variable, so after the loop it holds the last listed type until the
        ' dialog result replaces it.
        For Each FamSym In FamilySymbols

            Dim FamCat As Category = FamSym.Category

            Dim isShared As Boolean = FamilyIsShared(FamSym.Family)

            With FamSymbForm

                ' Each pass overwrites the form's single set of entry properties, and AddSymbole
                ' below runs only after all of them are set.
                .UniqueId = FamSym.UniqueId
                .Image = FamSym.GetPreviewImage(New System.Drawing.Size(200, 200))
                .FamilyName = FamSym.FamilyName

                .Model = GetFisBuiltInParameters(FamSym, BuiltInParameter.ALL_MODEL_MODEL)
                .Description = GetFisBuiltInParameters(FamSym, BuiltInParameter.ALL_MODEL_DESCRIPTION)

                .TypeName = FamSym.Name

                ' Shared families have their values written but are never added, so the list shows
                ' only non-shared types.
                If Not isShared Then
                    .AddSymbole()
                End If

            End With

        Next

        'ShowDialog
        With FamSymbForm
            ' The Revit main window handle is wrapped and passed so the dialog opens over Revit.
            .ShowDialog(New WIN.Common.WindowHandle(uiapp.MainWindowHandle))

            If FamSymbForm.DialogResult = Windows.Forms.DialogResult.OK Then
                ' The chosen entry's unique id is resolved back to an element, and the assignment
                ' narrows it to FamilySymbol.
                FamSym = uidoc.Document.GetElement(FamSymbForm.UniqueId)
                .Dispose()

            Else
                ' The form is disposed on both branches, before the cancel return here.
                .Dispose()
                Return Autodesk.Revit.UI.Result.Cancelled
            End If

        End With

        ' Guards against the unique-id lookup returning Nothing.
        If Not FamSym Is Nothing Then
            m_AddedElementIds.Clear()
            Try
                ' The user places instances until pressing Escape; that cancel exception is
                ' swallowed, so the command still returns Succeeded.
                uidoc.PromptForFamilyInstancePlacement(FamSym)

            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException

            End Try
        End If

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Returns the parameter's AsString value; when Fs or the parameter is Nothing, no Return is
    ''' reached and the function yields Nothing rather than the empty Val.
    ''' </summary>
    Private Function GetFisBuiltInParameters(ByVal Fs As FamilySymbol, ByVal Bip As BuiltInParameter) As String

        Dim Val As String = String.Empty

        If Not Fs Is Nothing Then

            Dim p As Autodesk.Revit.DB.Parameter = Fs.Parameter(Bip)

            If Not p Is Nothing Then
                Dim ss As String = p.AsValueString
                Dim iVal As String = p.AsString

                Val = iVal
                Return Val
            End If

        End If

    End Function

    Private Function FamilyIsShared(ByVal FamilyToCheck As Family) As Boolean


        ' True only when the FAMILY_SHARED value is exactly 1; any other integer counts as not
        ' shared.
        If FamilyToCheck.Parameter(BuiltInParameter.FAMILY_SHARED).AsInteger = 1 Then

            FamilyIsShared = True

        Else

            FamilyIsShared = False

        End If

    End Function

#Region "Implement the interface method 'IsCommandAvailable' to control the command availability"
    Public Overloads Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

        ' To button available, there must be an active open document and it must not be a Family document.
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If
        ' Reached when Revit has no active UI document, which keeps the command disabled.
        Return False
    End Function

#End Region 'Implement the interface method 'IsCommandAvailable' to control the command availability


    Private Function GetBuiltInCategoryName(ByVal doc As Document, ByVal Bic As BuiltInCategory) As String

        ' Finds the category in the document's settings by built-in value and returns its display
        ' name.
        Return doc.Settings.Categories(Bic).Name

    End Function

    ''' <summary>
    ''' Walks every BuiltInParameter name, parses each back to its enum value, and converts that
    ''' value to a string again; the results stay in locals.
    ''' </summary>
    Private Sub GetEnum()

        Dim nameList As String() = [Enum].GetNames(GetType(BuiltInParameter))
        For Each name As String In nameList
            Dim bipValue As BuiltInParameter = DirectCast([Enum].Parse(GetType(BuiltInParameter), name), BuiltInParameter)
            Dim t As String = bipValue.ToString()
        Next

    End Sub

End Class
