' Sets to 0 a numbered union-type parameter on elements reported by
' CsFittingInFittingUtils.GetFittingInFitting, then reports how many were changed. Execute takes
' the current selection, or asks the user to pick through FittingAndPipeSelectionFilter, and
' passes the ids to the analysis, which returns ItemFittingInFitting entries. Each entry is
' handled in its own sub-transaction inside one outer transaction. The count of committed changes
' feeds InitTaskDialog, and ShowTaskDialog can then select both elements of every returned entry.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.Parameter.Tools

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdFittingInFittingAnalizer
    Implements IExternalCommand, IExternalCommandAvailability
    Private Const _type_prompt As String = "l'élément {0},il a donc à la fois des paramètres de type et d'instance. Par défaut les paramètres d'instance sont affichés. Souhaitez-vous voir les paramètres d'instance ou les paramètres de type ?."
    ''' <summary>
    ''' Returns Cancelled when picking is aborted or nothing is chosen, and Failed when the outer
    ''' transaction throws. Otherwise it returns Succeeded, even when no parameter could be set.
    ''' </summary>
    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' Gets the application from command data.
        Dim uiApp As UIApplication = CommandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument

        Dim app As Application = uiApp.Application

        Dim doc As Document = uiDoc.Document
        Dim ids As ICollection(Of ElementId) = New List(Of ElementId)

        'les raccords dont ldes pieces sont dans ces pieces
        Dim el_ids_in_fitting As New List(Of ElementId)
        Dim selection = uiDoc.Selection
        ' A preselection is used as is; the picking prompt only appears when nothing is
        ' preselected.
        ids = uiDoc.Selection.GetElementIds()

        If ids.Count = 0 Then
            Try
                ' PickObjects throws when the user cancels the prompt; the catch turns that, and
                ' any other picking error, into Cancelled.
                Dim refs As IList(Of Reference) = uiDoc.Selection.PickObjects(ObjectType.Element, New FittingAndPipeSelectionFilter, "Pick Fitting faces to select Fittings")

                If refs IsNot Nothing Then
                    For Each r In refs
                        ids.Add(r.ElementId)
                    Next
                Else
                    Return Result.Cancelled
                End If
            Catch ex As Exception
                Return Result.Cancelled
            End Try
        End If
        Dim cmpt As Integer
        Dim exc As List(Of ItemFittingInFitting)
        ' Finishing the pick without choosing anything leaves ids empty and ends here with an
        ' information dialog.
        If ids.Count > 0 Then
            exc = CsFittingInFittingUtils.GetFittingInFitting(doc, ids)
        Else

            Dim InitTaskDialog = New TaskDialog("Change le Type d'union")
            InitTaskDialog.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            InitTaskDialog.MainContent = "Aucun élément sélectionné dans ce document !."
            InitTaskDialog.Show()
            Return Result.Cancelled
        End If
        ' When the analysis finds nothing, no transaction is opened and the dialog reports zero.
        If exc.Count > 0 Then


            Using t As Transaction = New Transaction(doc)
                Try
                    t.Start("Analyse les pièces dans pièces")



                    For Each excIn In exc
                        ' A separate sub-transaction per entry lets a failure on one element be
                        ' rolled back alone while the others stay in the outer transaction.
                        Using sTransaction As SubTransaction = New SubTransaction(doc)
                            Try
                                sTransaction.Start()
                                With excIn
                                    ' The name is built from IndexIn, e.g. IndexIn = 2 gives
                                    ' X2_TypeUnion. If the element has no such parameter,
                                    ' LookupParameter returns Nothing, Set throws, and the entry
                                    ' is rolled back without being counted.
                                    doc.GetElement(.ElementIdIn).LookupParameter("X" & .IndexIn.ToString() & "_TypeUnion").Set(0)
                                End With


                                cmpt += 1
                                sTransaction.Commit()
                                doc.Regenerate()
                            Catch ex As Exception
                                sTransaction.RollBack()
                            End Try
                        End Using
                    Next

                    t.Commit()
                Catch e As Exception
                    ' An error outside the per-entry handling discards every change, including
                    ' sub-transactions already committed.
                    t.RollBack()
                    Return Result.Failed
            End Try
        End Using
        End If
        ' cmpt counts only entries whose change committed, while ids.Count is the number of
        ' selected elements, so the two can differ.
        Dim iTaskDialog As TaskDialog = InitTaskDialog(cmpt, ids)


        ShowTaskDialog(doc, uiDoc, iTaskDialog, cmpt, exc, uiApp)


        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Reads a parameter as text, trying the type (eType) first and then a name search over the
    ''' element's own parameters. AsValue is set True only when one is found and is never reset to
    ''' False, so the caller's starting value stands otherwise. Returns an empty string when neither
    ''' exists.
    ''' </summary>
    Private Function GetParameterString(ByVal SelectedElement As Element, ByVal eType As Autodesk.Revit.DB.ElementType, ByVal ParameterName As String, ByRef AsValue As Boolean) As String
        Dim ParameterString As String = String.Empty
        Dim typePara As Autodesk.Revit.DB.Parameter = eType.LookupParameter(ParameterName)
        Dim strSchedule As String = String.Empty
        Dim strValue As String = String.Empty

        If typePara IsNot Nothing Then
            AsValue = True
            ParameterString = typePara.AsString()
        Else
            typePara = Gravity.API.Parameter.Tools.ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If typePara IsNot Nothing Then
                AsValue = True
                ParameterString = typePara.AsString()
            End If
        End If

        Return ParameterString
    End Function
    ''' <summary>
    ''' Same lookup order as GetParameterString; returns 0 when the parameter is found nowhere.
    ''' </summary>
    Private Function GetParameterInteger(ByVal SelectedElement As Element, ByVal eType As Autodesk.Revit.DB.ElementType, ByVal ParameterName As String, ByRef AsValue As Boolean) As Integer
        Dim ParameterInteger As Integer = 0
        Dim typePara As Autodesk.Revit.DB.Parameter = eType.LookupParameter(ParameterName)
        Dim strSchedule As String = String.Empty
        Dim strValue As String = String.Empty

        If typePara IsNot Nothing Then
            AsValue = True
            ParameterInteger = typePara.AsInteger()
        Else
            typePara = Gravity.API.Parameter.Tools.ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If typePara IsNot Nothing Then
                AsValue = True
                ParameterInteger = typePara.AsInteger()
            End If
        End If

        Return ParameterInteger
    End Function
    ''' <summary>
    ''' Same lookup order; AsDouble gives the value in Revit internal units, and 0.0 is returned
    ''' when nothing is found.
    ''' </summary>
    Private Function GetParameterDouble(ByVal SelectedElement As Element, ByVal eType As Autodesk.Revit.DB.ElementType, ByVal ParameterName As String, ByRef AsValue As Boolean) As Double
        Dim ParameterDouble As Double = 0.0R
        Dim typePara As Autodesk.Revit.DB.Parameter = eType.LookupParameter(ParameterName)
        Dim strSchedule As String = String.Empty
        Dim strValue As String = String.Empty

        If typePara IsNot Nothing Then
            AsValue = True
            ParameterDouble = typePara.AsDouble()
        Else
            typePara = Gravity.API.Parameter.Tools.ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If typePara IsNot Nothing Then
                AsValue = True
                ParameterDouble = typePara.AsDouble()
            End If
        End If

        Return ParameterDouble
    End Function
    ''' <summary>
    ''' Offered only when a document is open and it is a project rather than a family; the selected
    ''' categories are not consulted.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

    Private Function InitTaskDialog(ByVal eCount As Integer, ByVal SelectedIds As ICollection(Of ElementId)) As TaskDialog
        Dim iTaskDialog As New TaskDialog("Analyse les pièces dans pièces")
        With iTaskDialog
            ' Select Case True runs the first case whose condition holds; cmpt starts at 0 and
            ' only increases, so one case always matches. With eCount 3 and 5 selected ids the
            ' text reads "3 raccords sur 5 ...".
            Select Case True
                Case eCount = 0
                    iTaskDialog.MainContent = "Aucun raccord a été ajusté dans cette sélection !."
                Case eCount = 1
                    iTaskDialog.MainContent = $"{eCount} raccord sur {SelectedIds.Count} a été ajusté dans cette sélection !."
                Case eCount > 1
                    iTaskDialog.MainContent = $"{eCount} raccords sur {SelectedIds.Count} ont été ajustés dans cette sélection !."
            End Select
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .VerificationText = "Voir les raccords ajustés..."
            .CommonButtons = TaskDialogCommonButtons.Ok
            .DefaultButton = TaskDialogResult.Ok
        End With

        Return iTaskDialog
    End Function

    Private Sub ShowTaskDialog(ByVal doc As Document, ByVal uidoc As UIDocument, ByVal iTaskDialog As TaskDialog, ByVal eCount As Integer, ByVal eCollection As List(Of ItemFittingInFitting), ByVal uiapp As UIApplication)
        Dim ad = uiapp.MainWindowHandle

        ' Clearing the text removes the checkbox, so WasVerificationChecked stays False when
        ' nothing was adjusted.
        If eCount = 0 Then
            iTaskDialog.VerificationText = Nothing
        End If

        iTaskDialog.Show()

        If iTaskDialog.WasVerificationChecked() Then
            Dim setIds As ICollection(Of ElementId) = New List(Of ElementId)
            ' The current selection is first cleared by passing the still-empty list.
            uidoc.Selection.SetElementIds(setIds)
            setIds.Clear()
            ' Both elements of every entry returned by the analysis are selected, including
            ' entries whose change was rolled back.
            For Each item In eCollection
                setIds.Add(item.ElementIdIn)
                setIds.Add(item.ElementIdOut)
            Next
            uidoc.Selection.SetElementIds(setIds)
        End If
    End Sub

End Class
