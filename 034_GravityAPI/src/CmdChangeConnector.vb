' Revit external command that changes the diameter of one connector on a pipe fitting. The user
' picks a fitting near a connector; the closest connector must be round and unconnected, and the
' new diameter in millimetres comes from the DimGaz dialog. The fitting's family size table is
' then read, and the full set of connector diameters, with the new value in place of the picked
' connector's, is checked against it; the user may stop there and browse the valid sizes instead.
' Finally, inside one transaction, the family parameter associated with the picked connector's
' diameter is set to the new value in feet.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB.Mechanical
Imports Gravity.API.Common
Imports Gravity.WPF
Imports Gravity.API.Parameter.Tools
Imports System.Data


<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdChangeConnector
    Implements IExternalCommand
    Public Function Execute(commandData As ExternalCommandData,
                      ByRef message As String,
                      elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim uiApplication As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiApplication.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApplication.Application
        Dim doc As Document = uidoc.Document
        Dim sel As Autodesk.Revit.UI.Selection.Selection = uidoc.Selection

        Dim e As Element
        'Modification du Connecteur
        Dim eFamilyInstance As FamilyInstance = Nothing
        Dim eConnector As Connector = Nothing
        Dim FittingPartType As Autodesk.Revit.DB.PartType
        Dim newDim As Double
        ' Pick an element   
        Try
            ' PickObject throws OperationCanceledException when the user presses Esc, which the
            ' Catch turns into Cancelled; the picked point is later used to choose the nearest
            ' connector, hence the prompt to click near one.
            Dim r As Reference = uidoc.Selection.PickObject(ObjectType.Element, New FittingConnectedSelectionFilter, "Sélectionnez le raccord de canalisation en cliquant près d'un connecteur...")
            If r IsNot Nothing Then
                Dim pickedPoint As XYZ = r.GlobalPoint
                ' Give me the connector to modify.
                e = doc.GetElement(r.ElementId)
                ' DirectCast throws for any element that is not a FamilyInstance, and only
                ' OperationCanceledException is caught below, so such an exception leaves Execute.
                eFamilyInstance = DirectCast(e, FamilyInstance)
                Dim FamilyInstanceMep As MEPModel = eFamilyInstance.MEPModel
                ''--
                If TypeOf FamilyInstanceMep Is Autodesk.Revit.DB.Mechanical.MechanicalFitting Then
                    Dim FittingInstance As Autodesk.Revit.DB.Mechanical.MechanicalFitting = FamilyInstanceMep
                    FittingPartType = FittingInstance.PartType
                End If
                ''--
                eConnector = CsConnectorUtils.GetNearConnector(CsConnectorUtils.GetFisConnectors(eFamilyInstance), pickedPoint)
            Else
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException

            Return Result.Cancelled
        End Try

        ' Only round connectors are accepted because the value changed later is a diameter
        ' parameter.
        If eConnector.Shape <> Autodesk.Revit.DB.ConnectorProfileType.Round Then
            Autodesk.Revit.UI.TaskDialog.Show("Change connecteur", "Le connecteur doit être du type rond !.")
            Return Result.Cancelled
        End If

        Dim CurrentWin As New DimGaz
        ' Making the Revit main window the owner of the WPF dialog keeps the dialog in front of
        ' Revit while it is shown modally.
        Dim helper As New System.Windows.Interop.WindowInteropHelper(CurrentWin)
        helper.Owner = uiApplication.MainWindowHandle

        With CurrentWin
            .IsDialog = True
            ' ShowDialog returns a nullable Boolean, so the comparison below is true only for an
            ' explicit True; False or Nothing cancels the command.
            Dim accepted = .ShowDialog()
            If accepted = True Then
                ' A connector that IsConnectedToPipe reports as connected is refused, so only a
                ' free end of the fitting is resized; newDim is taken from the dialog's selected
                ' item in millimetres and converted to feet only when written.
                Dim IsConnected As Boolean = CsConnectorUtils.IsConnectedToPipe(eConnector)
                If IsConnected = False Then
                    'Lorsque le connecteur n'es pas connecté
                    newDim = .ItemSelection.d
                Else
                    TaskDialog.Show("Change connecteur", "Le côté de ce raccord est connecté !.")
                    Return Result.Cancelled
                End If
            Else
                Return Result.Cancelled
            End If
        End With

        ' Give me the lookup table.
        Dim dtClass As New CsLookupTableDim(doc, e, True)
        Dim dtTableDimensions As DataTable
        Dim dtDimId As DataTable
        Dim lookupTable As FamilySizeTable
        Dim mItemCount As Integer

        ' Without a size table the command stops with a message; a table that exists but whose
        ' FamilySizeTable is Nothing cancels silently.
        If dtClass.TableDimExist Then
            If dtClass.FamilySizeTable Is Nothing Then
                Return Result.Cancelled
            End If
            'Get rows Of dimensions With concatened values
            dtTableDimensions = dtClass.SetToDataTableDim(dtClass.FamilySizeTable)
            'Get only values
            dtDimId = dtClass.SetToDataTableDiameters(dtClass.FamilySizeTable)
            ' dtTableDimensions holds rows with concatenated values and dtDimId the bare
            ' diameters; only dtDimId is matched against the connectors, while dtTableDimensions
            ' only decides whether that match is checked at all.
            lookupTable = dtClass.FamilySizeTable
            mItemCount = dtDimId.Rows.Count
        Else
            Autodesk.Revit.UI.TaskDialog.Show("LookupTableDim", "Aucune table des dimensions trouvée !.")
            Return Result.Cancelled
        End If
        dtClass = Nothing

        Dim eConnectInfo As MEPConnectorInfo = eConnector.GetMEPConnectorInfo()

        ' The picked connector's associated diameter parameter found here is the one written in
        ' the final transaction.
        Dim paraAssoc As Autodesk.Revit.DB.Parameter = GetAssociatedParameter(doc, eFamilyInstance, eConnector)
        Dim dbAssocPara As String = paraAssoc.Definition.Name
        Dim dbValeurPara As Double = paraAssoc.AsDouble().FeetToMilimeter

        'On recherche si le raccord existe dans la table des dimensions
        'Liste des connecteurs dans l'item de ce raccord
        Dim CollConnector As New List(Of API.Common.ConnectorItems)
        Dim eCnnManager As ConnectorManager = eFamilyInstance.MEPModel.ConnectorManager
        Dim eCnnSet As ConnectorSet = eCnnManager.Connectors

        ' Connectors are fetched by Lookup with ids 1 to Size, which assumes the manager numbers
        ' them consecutively from 1; the loop order also sets the list order that
        ' ExistFittingDiameter pairs with table columns.
        If eCnnSet.Size > 0 Then
            For i = 1 To eCnnSet.Size
                Dim oCnnConnector As Connector = eCnnManager.Lookup(i)
                'Section sizing property
                Dim oCnnMepCnnInfo As MEPConnectorInfo = oCnnConnector.GetMEPConnectorInfo()
                'Gets the parameter associated with the connector.
                Dim paraAssocName As Autodesk.Revit.DB.Parameter = GetAssociatedParameter(doc, eFamilyInstance, oCnnConnector)
                Dim oConnectorItems As New ConnectorItems(oCnnConnector.Id, i)
                With oConnectorItems

                    .AssociatedParameterName = paraAssocName.Definition.Name
                    .DiameterInFeet = paraAssocName.AsDouble()
                    .DiameterInMilimeter = paraAssocName.AsDouble().FeetToMilimeter
                    .IsConnected = oCnnConnector.IsConnected
                    ' Comparing Ids marks exactly the picked connector, whose diameters are
                    ' replaced by newDim in both units so the table check sees the fitting as it
                    ' would be after the change.
                    .IsSelected = (eConnector.Id = oCnnConnector.Id)
                    .IsPrimary = oCnnMepCnnInfo.IsPrimary
                    .IsSecondary = oCnnMepCnnInfo.IsSecondary
                    'Connecteur modifié
                    If .IsSelected Then
                        ' For example newDim 50 stores 50 mm and about 0.164 ft.
                        .DiameterInFeet = newDim.MilimeterToFeet
                        .DiameterInMilimeter = newDim
                    End If
                End With
                CollConnector.Add(oConnectorItems)
            Next i
        End If
        'Vérifier si les dimensions existent dans la table
        If Not ExistFittingDiameter(dtDimId, CollConnector) And dtTableDimensions.Rows.Count > 0 Then
            ' The check runs only when dtTableDimensions has rows, so an empty table lets any
            ' diameter through; because And does not short-circuit, ExistFittingDiameter is
            ' evaluated either way.
            Dim response As Boolean = QuestionMsg("Ce raccord n'existe pas dans la table des dimensions" & vbCrLf & "Voulez-vous :")
            ' QuestionMsg returns False for the dimension-list choice or a closed dialog; that
            ' path shows the valid diameters and cancels without changing anything, while Continue
            ' falls through to the write.
            If Not response Then
                Dim CurrentForm As New CFListDimFitting(dtDimId)

                CurrentForm.ShowDialog()
                Dim StartForm As DialogResult = CurrentForm.DialogResult
                Return Result.Cancelled
            End If
        End If

        Dim ConnectorIsPrimary As Boolean = eConnectInfo.IsPrimary
        Dim ConnectorId As ElementId = New ElementId(eConnector.Id)

        Select Case FittingPartType
            Case PartType.Cross

                If eConnectInfo.IsPrimary And (mItemCount = 1) Then

                End If
            Case PartType.Tee, PartType.Offset
                Select Case True
                    Case eConnectInfo.IsPrimary And (mItemCount = 1)
                    Case eConnectInfo.IsPrimary And (mItemCount = 2)
                    Case eConnectInfo.IsSecondary And (mItemCount = 1)
                    Case eConnectInfo.IsSecondary And (mItemCount = 2)
                End Select
            Case PartType.BreaksInto
                Select Case True
                    Case eConnectInfo.IsPrimary And (mItemCount = 1)
                    Case eConnectInfo.IsPrimary And (mItemCount = 2)
                    Case eConnectInfo.IsSecondary And (mItemCount = 1)
                    Case eConnectInfo.IsSecondary And (mItemCount = 2)
                End Select
            Case Else 'Pas traité pour le moment !

        End Select

        ' Start a new transaction
        Dim ts As New Transaction(commandData.Application.ActiveUIDocument.Document, "Change connecteur")
        Try
            ' Any exception rolls back the parameter change, appends its text to message and
            ' returns Failed to Revit.
            ts.Start("Change connecteur")
            ' Revit stores lengths internally in feet, so the millimetre value is converted; 50 mm
            ' becomes about 0.164 ft.
            paraAssoc.Set((newDim).MilimeterToFeet())
            ts.Commit()
        Catch ex As Exception
            ts.RollBack()
            message = message & ex.ToString
            Return Result.Failed
        End Try
        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Finds the instance parameter that drives a connector's diameter: the connector's family info
    ''' gives the family parameter associated with a built-in parameter id, its ParameterElement
    ''' supplies a definition, and that definition is looked up on the instance.
    ''' </summary>
    Private Function GetAssociatedParameter(doc As Document, Fis As FamilyInstance, eConnector As Connector) As Autodesk.Revit.DB.Parameter

        Dim eInfo As MEPConnectorInfo = eConnector.GetMEPConnectorInfo()
        ' Connectors whose info is not MEPFamilyConnectorInfo give Nothing here, and the call on
        ' the next line then throws NullReferenceException.
        Dim eFamilyInfo As MEPFamilyConnectorInfo = TryCast(eInfo, MEPFamilyConnectorInfo)
        Dim eParaId As ElementId = eFamilyInfo.GetAssociateFamilyParameterId(New ElementId(-1133415)) 'ID - Diamètre
        ' The second built-in id is tried only when the first has no association; a connector tied
        ' to neither leaves eParaId invalid.
        If eParaId = ElementId.InvalidElementId Then eParaId = eFamilyInfo.GetAssociateFamilyParameterId(New ElementId(-1133401)) 'AJ - Diamètre
        Dim ePara As ParameterElement = doc.GetElement(eParaId)

        Dim eAssocPara As Autodesk.Revit.DB.Parameter = Fis.Parameter(ePara.GetDefinition())

        Dim dbParameterName As String = eAssocPara.Definition.Name
        Dim dbParameterValue As Double = eAssocPara.AsDouble.FeetToMilimeter
        Return eAssocPara
    End Function

    ''' <summary>
    ''' Returns the first row whose column IndexColonne equals Diameter exactly as a Double; oRow is
    ''' the loop variable itself, so without a match it still holds the last row visited, and
    ''' Nothing only for an empty table.
    ''' </summary>
    Private Function GetFirstDiameter(DataTableDiameters As DataTable, Diameter As Double, IndexColonne As Integer) As DataRow
        Dim oRow As DataRow = Nothing
        For Each oRow In DataTableDiameters.Rows
            If CDbl(oRow(IndexColonne)) = Diameter Then
                Exit For
            End If
        Next
        Return oRow
    End Function
    ''' <summary>
    ''' Tells whether some table row matches every connector diameter, pairing connector i with
    ''' column i.
    ''' </summary>
    Private Function ExistFittingDiameter(DataTableDiameters As DataTable, CollConnector As List(Of API.Common.ConnectorItems)) As Boolean
        Dim response As Boolean
        ' A connector count different from the column count returns False without searching.
        If DataTableDiameters.Columns.Count = CollConnector.Count Then
            Try
                Dim item As Integer = CollConnector.Count
                Dim expressionSearch As String = String.Empty
                For i = 0 To CollConnector.Count - 1
                    With CollConnector(i)
                        Dim dbValue As Double = .DiameterInMilimeter
                        Dim ColumnName As String = DataTableDiameters.Columns(i).ColumnName
                        ' For two connectors of 25 and 20 mm in columns A and B this builds A='25'
                        ' And B='20'; only the last term has no trailing And.
                        If i = item - 1 Then
                            expressionSearch = expressionSearch & ColumnName & "='" & dbValue.ToString & "'"
                        Else
                            expressionSearch = expressionSearch & ColumnName & "='" & dbValue.ToString & "' And "
                        End If
                    End With
                Next
                ' Any exception while Select parses or runs the expression is caught and leaves
                ' the result False.
                Dim oRows As DataRow() = DataTableDiameters.Select(expressionSearch)
                response = oRows.Count > 0
            Catch ex As Exception

            End Try
        End If
        Return response
    End Function
    ''' <summary>
    ''' Returns True only for the Continue command link; the dimension list link or closing the
    ''' dialog returns False.
    ''' </summary>
    Private Function QuestionMsg(ByVal msg As String) As Boolean
        Dim tdQuestion As New TaskDialog("Question")
        tdQuestion.MainIcon = TaskDialogIcon.TaskDialogIconNone
        tdQuestion.MainInstruction = msg
        tdQuestion.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Continuer... ")
        tdQuestion.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Liste des dimensions")

        Select Case tdQuestion.Show()
            Case TaskDialogResult.CommandLink1
                Return True
            Case Else
                Return False
        End Select
    End Function
End Class
