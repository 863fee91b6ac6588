Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.Collections.Generic

''' <summary>
''' Renames legacy fitting families and their types in the open project. IsCommandAvailable
''' disables it for family documents.
''' </summary>
<TransactionAttribute(TransactionMode.Manual)>
<RegenerationAttribute(RegenerationOption.Manual)>
<JournalingAttribute(JournalingMode.UsingCommandData)>
Friend Class CmdListPipeFittingFamily
    Implements IExternalCommand, IExternalCommandAvailability

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim doc As Document = uiApp.ActiveUIDocument.Document
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application

        GetFamilyTypesInFamily(doc)

        Dim familyClass = New FilteredElementCollector(doc).OfClass(GetType(Family))
        Dim families As ICollection(Of Autodesk.Revit.DB.Element) = familyClass.ToElements
        Dim t As Transaction = New Transaction(commandData.Application.ActiveUIDocument.Document, "Rename Family")

        If families IsNot Nothing Then
            ' Start a new transaction
            t.Start()
            Try
                For Each element As Autodesk.Revit.DB.Element In families
                    Dim family As Family = TryCast(element, Family)
                    Dim category As Category = family.FamilyCategory
                    If category IsNot Nothing Then
                        Dim lstFam As ISet(Of ElementId) = family.GetFamilySymbolIds
                        ' Only families of this category are renamed. Families with no
                        ' category are skipped above.
                        If -2008049 = category.Id.IntegerValue Then
                            ' Option Compare Text makes these name comparisons
                            ' case-insensitive, so a differently cased legacy name is renamed
                            ' too. Both legacy names map to the same new name; a rename is
                            ' skipped while a family already holds that name.
                            If family.Name = "MAPI_RAC" AndAlso Not FamilyNameInUse(doc, "MAPI_CMP_MULTI_P") Then
                                family.Name = "MAPI_CMP_MULTI_P"
                            End If
                            If family.Name = "MAPI_CMP_MULTI" AndAlso Not FamilyNameInUse(doc, "MAPI_CMP_MULTI_P") Then
                                family.Name = "MAPI_CMP_MULTI_P"
                            End If
                            For Each idFam As ElementId In lstFam
                                Dim fSym As FamilySymbol = TryCast(family.Document.GetElement(idFam), FamilySymbol)
                                ' Inside a matched family, a type carrying the old family name
                                ' is renamed to Standard.
                                If fSym.Name = "MAPI_RAC" Then
                                    fSym.Name = "Standard"
                                End If
                            Next
                        End If
                    End If
                Next
                t.Commit()
            Catch ex As Exception
                t.RollBack()
                TaskDialog.Show(My.Resources.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End If

        Return Result.Succeeded
    End Function

    Private Shared Function FamilyNameInUse(ByVal doc As Document, ByVal name As String) As Boolean
        For Each f As Element In New FilteredElementCollector(doc).OfClass(GetType(Family))
            If f.Name = name Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Available only when a document is open and it is not a family document.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        If Not (applicationData.ActiveUIDocument Is Nothing) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        End If

        Return False
    End Function

    ''' <summary>
    ''' Collects every type of every family in the matched category and shows their names in one
    ''' dialog.
    ''' </summary>
    Public Sub GetListPipeFittingSymbols(ByVal document As Document)

        'In this function, we list the fitting symbols found in the project model.

        '1 - First, going through each PipeFittings in the project model, propagate a list for all 
        '    fitting types that exist.
        ' 
        '2 - Output the list of fitting symbols found
        '
        Dim fittingsymbols As List(Of FamilySymbol) = New List(Of FamilySymbol)()

        'get all families in current document
        Dim familyClass = New FilteredElementCollector(document).OfClass(GetType(Family))
        Dim families As ICollection(Of Autodesk.Revit.DB.Element) = familyClass.ToElements

        For Each element In families

            Dim family As Family = TryCast(element, Family)

            Dim category As Category = family.FamilyCategory

            If Not category Is Nothing Then

                Dim lstFam As ISet(Of ElementId) = family.GetFamilySymbolIds

                If -2008049 = category.Id.IntegerValue Then

                    If family.Name = "" Then
                    End If

                    For Each idFam As ElementId In lstFam

                        Dim fSym As FamilySymbol = TryCast(family.Document.GetElement(idFam), FamilySymbol)
                        fittingsymbols.Add(fSym)

                    Next

                End If

            End If

        Next

        'output the fitting symbols
        Dim msg As String = "PipeFitting Types: "
        For Each symbol In fittingsymbols
            msg += ControlChars.NewLine & symbol.Name
        Next

        'show the user the list of fittingSymbols
        TaskDialog.Show("Revit", msg)
    End Sub

    Private Sub GetListPipeFittingFamily(ByVal document As Document)
        Dim PipeFittingfilter As ElementFilter = New ElementCategoryFilter(BuiltInCategory.OST_PipeFitting)
        ' Only placed instances are listed, so a type used several times appears once per
        ' instance.
        Dim PipeFittinglst As IList(Of Element) = New FilteredElementCollector(document).WherePasses(PipeFittingfilter).WhereElementIsNotElementType().ToElements()

        Dim msg As String = "The PipeFitting in the current document are:" & ControlChars.Lf

        For Each fitting As Element In PipeFittinglst

            msg += fitting.Name & ControlChars.Lf

        Next fitting

        TaskDialog.Show("Revit", msg)

    End Sub

    ''' <summary>
    ''' Acts only on family documents. A project document produces no dialog.
    ''' </summary>
    Private Sub GetFamilyTypesInFamily(ByVal familyDoc As Document)

        ' This function works on the assumption that the document is a family document,
        ' so we open the family document before we call this function.  We don't want to keep
        ' opening the same document over and over in this function when we could do it once 
        ' before calling the function.

        If familyDoc.IsFamilyDocument Then

            Dim fm As FamilyManager = familyDoc.FamilyManager
            Dim msg As String = "Family Types: "
            Dim fmTypes As FamilyTypeSetIterator = fm.Types.ForwardIterator()
            ' The iterator starts before the first type, so MoveNext must succeed before
            ' Current is read.
            fmTypes.Reset()

            While fmTypes.MoveNext()

                Dim type As FamilyType = TryCast(fmTypes.Current, FamilyType)
                msg += ControlChars.Lf & type.Name


            End While

            TaskDialog.Show("Revit", msg)

        End If

    End Sub


End Class
