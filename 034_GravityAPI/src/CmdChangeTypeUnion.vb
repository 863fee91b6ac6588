' Lets the user choose one union type (Soudure, MECS or Bride) and writes it to the union slots of
' the selected pipe fittings. Execute uses the current selection, or asks the user to pick
' elements. It keeps only family instances whose Api_Type starts with one of four PE prefixes and
' that carry a UnionsMayBe value, and merges those bitmasks into one option list with no repeats.
' That list fills a dialog. On OK, SetUnion writes the chosen type inside one transaction to every
' id left in FittingsIds after GetFittingInFitting runs. The Get* helpers read a parameter from
' the type first and fall back to the instance.
#Region "Imports"
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.API.UI.Dockable
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
#End Region
''' <summary>
''' Manual transaction mode means Revit opens no transaction for the command, so Execute must start
''' and commit its own before setting any parameter.
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.NoCommandData)>
Public Class CmdChangeTypeUnion
    Implements IExternalCommand ' here implement iexternal command interface
    Implements IExternalCommandAvailability
    Private Const _type_prompt As String = "l'élément {0},il a donc à la fois des paramètres de type et d'instance. Par défaut les paramètres d'instance sont affichés. Souhaitez-vous voir les paramètres d'instance ou les paramètres de type ?."

    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute
        Dim revit As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = revit.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = revit.Application
        Dim doc As Document = uidoc.Document
        Dim SelectedElement As Element
        Dim SelectedFittingsIds As ICollection(Of ElementId) = New List(Of ElementId)
        Dim ItemsUnion As New List(Of UnionItem)
        Dim FittingsIds As New List(Of ElementId)
        Dim TypeSelected As CsFittingParameterEnum.TypesUnion = CsFittingParameterEnum.TypesUnion.Aucun
        Dim ApiTypeFound As Boolean
        Dim UnionMayBeTypeFound As Boolean
        Dim UnionMayBeValue As Integer
        Dim selection As Selection = uidoc.Selection
        ' ------------------------------------------------------------------
        '                    GET SELECTED ELEMENT ID SAVE IN LIST
        ' ------------------------------------------------------------------
        SelectedFittingsIds = uidoc.Selection.GetElementIds()
        ' With nothing preselected, the user is asked to pick elements, limited by
        ' FittingAndPipeSelectionFilter. Pressing Esc makes PickObjects throw, and the Catch turns
        ' that into Cancelled instead of letting the exception leave Execute.
        If (SelectedFittingsIds.Count = 0) Then
            Try
                Dim pickedRefs As IList(Of Reference) = uidoc.Selection.PickObjects(
                                                                             ObjectType.Element,
                                                                             New FittingAndPipeSelectionFilter(),
                                                                             "Pick Fitting faces to select Fittings")
                If pickedRefs IsNot Nothing Then
                    For Each objref As Reference In pickedRefs
                        SelectedFittingsIds.Add(objref.ElementId)
                    Next
                Else
                    Return Result.Cancelled
                End If
            Catch ex As System.Exception
                Return Result.Cancelled
            End Try
        End If
        ' The ids may come from either path; if none ended up in the list, the error dialog below
        ' is shown and the command is cancelled.
        If (SelectedFittingsIds.Count > 0) Then
            For Each nFittingId As ElementId In SelectedFittingsIds
                SelectedElement = doc.GetElement(nFittingId)
                ' Only family instances with a symbol qualify; anything else is skipped without a
                ' message.
                If (TypeOf SelectedElement Is FamilyInstance) Then
                    Dim Fis As FamilyInstance = TryCast(SelectedElement, FamilyInstance)
                    If (Fis.Symbol IsNot Nothing) Then
                        CsDiverseUtils.ElementDesign(Fis.Symbol, True)
                        CsDiverseUtils.ElementDesign(Fis.Symbol.Family, True)
                        ' The type is looked up from the element itself; the helpers check it
                        ' before the instance parameters.
                        Dim elementType As ElementType = TryCast(SelectedElement.Document.GetElement(SelectedElement.GetTypeId()), ElementType)
                        Dim ApiType As String = GetParameterString(SelectedElement, elementType, "Api_Type", ApiTypeFound)
                        ' StartsWith makes this a prefix match, so "GBT_PEHD_110" qualifies and
                        ' "GBT_PP" doesn't. ApiType can be Nothing when the parameter doesn't hold
                        ' text, hence the IsNot Nothing test.
                        If (ApiTypeFound = True And ApiType IsNot Nothing AndAlso (ApiType.StartsWith("GBT_PEDB20") Or ApiType.StartsWith("GBT_PE_DB20") Or ApiType.StartsWith("GBT_PEHD") Or ApiType.StartsWith("GBT_PE_HD"))) Then
                            ' Reset before each read because GetParameterInteger only ever sets
                            ' the flag to True, never back to False.
                            UnionMayBeTypeFound = False
                            UnionMayBeValue = GetParameterInteger(SelectedElement, elementType, "UnionsMayBe", UnionMayBeTypeFound)
                            If (UnionMayBeTypeFound = True) Then
                                ' Only fittings that declare UnionsMayBe go into FittingsIds, and
                                ' those are the ones SetUnion later updates.
                                AddListUnionsMayBe(ItemsUnion, UnionMayBeValue)
                                FittingsIds.Add(SelectedElement.Id)
                            End If
                        End If
                    End If
                End If
            Next
        Else
            Dim taskMessage As New TaskDialog("Change le Type d'union")
            taskMessage.MainIcon = TaskDialogIcon.TaskDialogIconError
            taskMessage.MainContent = "Aucun élément sélectionné dans ce document !."
            taskMessage.Show()
            Return Result.Cancelled
        End If
        ' An empty option list means no fitting qualified, and the command ends as Cancelled
        ' without touching the model.
        If (ItemsUnion.Count > 0) Then
            Dim hWndMain As IntPtr = revit.MainWindowHandle
            With New CFDlgChangeUnion(revit.Application.VersionNumber)
                .ItemsUnion = ItemsUnion
                .ShowDialog(New WindowHandle(hWndMain))
                ' Only OK and Cancel are handled; any other result leaves TypeSelected at Aucun,
                ' and the command goes on to the transaction.
                Select Case .DialogResult
                    Case System.Windows.Forms.DialogResult.OK
                        TypeSelected = .SelectedItem.TypeUnion
                    Case System.Windows.Forms.DialogResult.Cancel
                        Return Result.Cancelled
                End Select
            End With
        Else
            Return Result.Cancelled
        End If
        ' One transaction covers every fitting, so if any SetUnion call throws, RollBack undoes
        ' all earlier changes and Failed is returned.
        Using transaction As New Transaction(doc)
            Try
                transaction.Start("Change le Type d'union")
                ' for each fitting linked to another with selected fitting
                Call CsFittingInFittingUtils.GetFittingInFitting(doc, FittingsIds)
                For Each nFittingInFittingId As ElementId In FittingsIds
                    Dim nLinkedFitting As Element = doc.GetElement(nFittingInFittingId)
                    Dim Fis As FamilyInstance = TryCast(nLinkedFitting, FamilyInstance)
                    Dim elementType As ElementType = TryCast(Fis.Document.GetElement(Fis.GetTypeId()), ElementType)
                    ' elementType is read again for each fitting because each one may have a
                    ' different type.
                    SetUnion(doc, nLinkedFitting, elementType, TypeSelected)
                Next
                transaction.Commit()
            Catch ex As System.Exception
                transaction.RollBack()
                Return Result.Failed
            End Try
        End Using
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Merges one fitting's UnionsMayBe bitmask into the shared option list: bit 1 is Soudure, bit
    ''' 2 MECS and bit 4 Bride. For example, 5 adds Soudure and Bride; a second fitting with 6 then
    ''' adds only MECS, because the Exists checks skip Bride, which is already there. A value of 0
    ''' adds nothing, and bits above 4 are ignored.
    ''' </summary>
    Private Sub AddListUnionsMayBe(ByRef ItemsUnion As List(Of UnionItem), UnionMayBeValue As Integer)
        With ItemsUnion
            ' --------------------------------------------------------------------------------
            ' Soudure
            ' --------------------------------------------------------------------------------
            If ((UnionMayBeValue And 1) = 1) Then
                Dim newItem As New UnionItem With {
                    .Title = "Soudure",
                    .TypeUnion = CsFittingParameterEnum.TypesUnion.Soudure
                }
                If ItemsUnion.Exists(Function(x As UnionItem) x.TypeUnion = CsFittingParameterEnum.TypesUnion.Soudure) = False Then
                    .Add(newItem)
                End If
            End If
            ' --------------------------------------------------------------------------------
            ' Manchon électro-soudable
            ' --------------------------------------------------------------------------------
            If ((UnionMayBeValue And 2) = 2) Then
                Dim newItem As New UnionItem With {
                    .Title = "Manchon électro-soudable",
                    .TypeUnion = CsFittingParameterEnum.TypesUnion.MECS
                }
                If ItemsUnion.Exists(Function(x As UnionItem) x.TypeUnion = CsFittingParameterEnum.TypesUnion.MECS) = False Then
                    .Add(newItem)
                End If
            End If
            ' --------------------------------------------------------------------------------
            ' Bride
            ' --------------------------------------------------------------------------------
            If ((UnionMayBeValue And 4) = 4) Then
                Dim newItem As New UnionItem With {
                    .Title = "Bride",
                    .TypeUnion = CsFittingParameterEnum.TypesUnion.Bride
                }
                If ItemsUnion.Exists(Function(x As UnionItem) x.TypeUnion = CsFittingParameterEnum.TypesUnion.Bride) = False Then
                    .Add(newItem)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes TypeUnion to each of the union slots X1 to X4 whose X{i}_TypeUnion parameter exists
    ''' on the type or the instance. The write is unconditional when the slot has no X{i}_UnionWith
    ''' parameter. Otherwise that integer is read as flags, and the slot is written when any of
    ''' Reduction, TE, Coude or Bouchon is set, or when the Aucun test matches and slot i is not
    ''' connected to another family instance.
    ''' </summary>
    Private Sub SetUnion(doc As Document, Elm As Element, eType As ElementType, TypeUnion As CsFittingParameterEnum.TypesUnion)
        Select Case TypeUnion
            Case CsFittingParameterEnum.TypesUnion.Soudure
            Case CsFittingParameterEnum.TypesUnion.MECS
            Case CsFittingParameterEnum.TypesUnion.Bride
            Case CsFittingParameterEnum.TypesUnion.Opercule
        End Select

        ' Slot names are built from i, so i = 3 reads X3_TypeUnion, X3_UnionWith and
        ' X3_UnionsMayBe.
        For i As Integer = 1 To 4
            Dim TypeUnionParam As Autodesk.Revit.DB.Parameter = GetParameter(Elm, eType, "X" & i.ToString & "_TypeUnion")
            Dim UnionWithParam As Autodesk.Revit.DB.Parameter = GetParameter(Elm, eType, "X" & i.ToString & "_UnionWith")
            Dim UnionsMayBeParam As Autodesk.Revit.DB.Parameter = GetParameter(Elm, eType, "X" & i.ToString & "_UnionsMayBe")
            If (TypeUnionParam IsNot Nothing) Then
                If (UnionWithParam Is Nothing) Then
                    ' Without a UnionWith parameter, the slot is written with no connection check.
                    TypeUnionParam.Set(TypeUnion)
                Else
                    Dim Fis As FamilyInstance = TryCast(Elm, FamilyInstance)
                    ' Each Select masks UnionWith with one flag and writes when the masked value
                    ' equals that flag. The tests are independent, so several matching flags just
                    ' write the same value again.
                    Select Case (UnionWithParam.AsInteger And CsFittingParameterEnum.IsConnectedTo.Aucun)
                        Case CsFittingParameterEnum.IsConnectedTo.Aucun
                            Dim listConnector As List(Of Connector) = CsConnectorUtils.GetFisConnectors(Fis)
                            ' check if one connector 1 to 4 is not connected 
                            If Not IsConnectedToInstance(doc, Fis, i) Then
                                TypeUnionParam.Set(TypeUnion)
                            End If
                    End Select
                    ' For example, if UnionWith has the TE bit set, slot i is written whether or
                    ' not it is connected.
                    Select Case (UnionWithParam.AsInteger And CsFittingParameterEnum.IsConnectedTo.Reduction)
                        Case CsFittingParameterEnum.IsConnectedTo.Reduction
                            TypeUnionParam.Set(TypeUnion)
                    End Select
                    Select Case (UnionWithParam.AsInteger And CsFittingParameterEnum.IsConnectedTo.TE)
                        Case CsFittingParameterEnum.IsConnectedTo.TE
                            TypeUnionParam.Set(TypeUnion)
                    End Select
                    Select Case (UnionWithParam.AsInteger And CsFittingParameterEnum.IsConnectedTo.Coude)
                        Case CsFittingParameterEnum.IsConnectedTo.Coude
                            TypeUnionParam.Set(TypeUnion)
                    End Select
                    Select Case (UnionWithParam.AsInteger And CsFittingParameterEnum.IsConnectedTo.Bouchon)
                        Case CsFittingParameterEnum.IsConnectedTo.Bouchon
                            TypeUnionParam.Set(TypeUnion)
                    End Select
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Returns True when some connector of Fis is joined to a family instance and GetIndexUnion
    ''' maps that connector to IndexConnector. The loop doesn't stop at a match. With no connectors,
    ''' or no match, the function name keeps its default of False.
    ''' </summary>
    Private Function IsConnectedToInstance(doc As Document, Fis As FamilyInstance, IndexConnector As Integer) As Boolean
        Dim listConnector As List(Of Connector) = CsConnectorUtils.GetFisConnectors(Fis)
        For Each nConnector As Connector In listConnector
            If Not CsConnectorUtils.IsConnectedToFamilyInstance(nConnector) Is Nothing Then
                If CsFittingInFittingUtils.GetIndexUnion(doc, Fis, nConnector) = IndexConnector Then
                    IsConnectedToInstance = True
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' A type parameter wins when both the type and the instance carry the name. The result is
    ''' Nothing when neither does, which SetUnion treats as a missing slot.
    ''' </summary>
    Private Function GetParameter(Elm As Element, eType As ElementType, ParameterName As String) As Autodesk.Revit.DB.Parameter
        Dim TypeParameter As Autodesk.Revit.DB.Parameter = Nothing
        TypeParameter = eType.LookupParameter(ParameterName)
        If (TypeParameter Is Nothing) Then
            TypeParameter = Gravity.API.Parameter.Tools.ParameterUtils.FindParaByName(Elm.Parameters, ParameterName)
        End If
        Return TypeParameter
    End Function

    ''' <summary>
    ''' Uses the same type-then-instance lookup and returns the text value. AsValue is only ever set
    ''' to True, so the caller's previous value survives a miss. A miss returns String.Empty, while
    ''' a found parameter that isn't text can give Nothing from AsString.
    ''' </summary>
    Private Function GetParameterString(SelectedElement As Element, eType As ElementType, ParameterName As String, ByRef AsValue As Boolean) As String
        Dim Value As String = String.Empty
        Dim TypeParameter As Autodesk.Revit.DB.Parameter = Nothing
        Dim builtInName As String = String.Empty

        TypeParameter = eType.LookupParameter(ParameterName)

        If (TypeParameter IsNot Nothing) Then
            AsValue = True
            Value = TypeParameter.AsString
        Else
            TypeParameter = Gravity.API.Parameter.Tools.ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If (TypeParameter IsNot Nothing) Then
                AsValue = True
                Value = TypeParameter.AsString
            End If
        End If
        Return Value

    End Function
    ''' <summary>
    ''' Integer version: a miss returns 0 and leaves AsValue untouched, which is why Execute resets
    ''' its flag before reading UnionsMayBe.
    ''' </summary>
    Private Function GetParameterInteger(SelectedElement As Element, eType As ElementType, ParameterName As String, ByRef AsValue As Boolean) As Integer
        Dim Value As Integer = 0
        Dim TypeParameter As Autodesk.Revit.DB.Parameter = Nothing
        Dim builtInName As String = String.Empty

        TypeParameter = eType.LookupParameter(ParameterName)

        If (TypeParameter IsNot Nothing) Then
            AsValue = True
            Value = TypeParameter.AsInteger
        Else
            TypeParameter = Gravity.API.Parameter.Tools.ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If (TypeParameter IsNot Nothing) Then
                AsValue = True
                Value = TypeParameter.AsInteger
            End If
        End If
        Return Value

    End Function

    ''' <summary>
    ''' Double version with the same lookup order; AsDouble returns the value in Revit internal
    ''' units, and a miss returns 0.
    ''' </summary>
    Private Function GetParameterDouble(SelectedElement As Element, eType As ElementType, ParameterName As String, ByRef AsValue As Boolean) As Double
        Dim Value As Double = 0
        Dim TypeParameter As Autodesk.Revit.DB.Parameter = Nothing
        Dim builtInName As String = String.Empty

        TypeParameter = eType.LookupParameter(ParameterName)

        If (TypeParameter IsNot Nothing) Then
            AsValue = True
            Value = TypeParameter.AsDouble
        Else
            TypeParameter = Gravity.API.Parameter.Tools.ParameterUtils.FindParaByName(SelectedElement.Parameters, ParameterName)
            If (TypeParameter IsNot Nothing) Then
                AsValue = True
                Value = TypeParameter.AsDouble
            End If
        End If
        Return Value

    End Function

    ''' <summary>
    ''' The command is enabled only when a document is active and it is not a family document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If (applicationData.ActiveUIDocument IsNot Nothing) Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument()
        Else
            Return False
        End If
    End Function
End Class
