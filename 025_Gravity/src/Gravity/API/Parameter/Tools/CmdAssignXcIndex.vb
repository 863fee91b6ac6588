' Lets the user pick a connector in a family document and records which X index it maps to, and
' whether it can be cut, as integer family parameters holding formulas. Execute counts the
' ConnectorElements and reads the picked connector's index from a built-in parameter. It pre-reads
' the matching X<n>_IndexConnector and X<n>_CanBeCut values and passes them, with the indices
' already assigned, to the XcIndexAssigner dialog. Once the dialog is confirmed, one transaction
' creates the two parameters for the chosen X index, or rewrites them when override is chosen.
' IsCommandAvailable limits the command to family documents, and Option Compare Text makes every
' parameter-name lookup case-insensitive.
Option Compare Text
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.API.Common
Imports Gravity.WPF
Imports System.Windows.Interop

Namespace Gravity.API.Parameter.Tools
''' <summary>
''' Manual transaction mode means Execute must open its own Transaction before any FamilyManager
''' write below.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdAssignXcIndex
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Application = uiapp.Application
        Dim doc As Document = uiDoc.Document
        ' These defaults are kept when the picked connector's parameters are missing or not
        ' integers: X index 1 and CanBeCut 0.
        Dim ConnectorIndexValue As Integer = 1
        Dim XparameterIndexValue = 1
        Dim CanBeCut As Integer = 0
        Dim NodeCount = 0
        Dim filter = New ElementClassFilter(GetType(ConnectorElement))
        Dim Collector = New FilteredElementCollector(doc)
        Collector.WherePasses(filter)
        ' NodeCount bounds the parameter scans below and the dialog's maximum index. With no
        ' connectors, an information dialog is shown and the document is left unchanged.
        If Collector.GetElementCount() > 0 Then
            NodeCount = Collector.Count
        Else
            Dim Td As TaskDialog
            Td = New TaskDialog("Assigne Xc Index")
            Td.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            Td.MainContent = "Aucun connecteur dans le document !."
            Td.Show()
            Return Result.Cancelled
        End If

        Try
            ' Only elements accepted by ElementConnectorSelectionFilter can be picked. Pressing
            ' Esc throws OperationCanceledException, which is caught below and treated as a
            ' cancel.
            Dim connectorRef = uiDoc.Selection.PickObject(ObjectType.Element, New ElementConnectorSelectionFilter, "Sélectionnez un connecteur...")
            If Not connectorRef Is Nothing Then
                Dim ConnElement As ConnectorElement = TryCast(doc.GetElement(connectorRef.ElementId), ConnectorElement)
                ' The picked connector's own index comes from a built-in integer parameter
                ' addressed by its numeric id. It decides which X<n>_ parameters are pre-read.
                ConnectorIndexValue = ConnElement.get_Parameter(CType(-1133406, BuiltInParameter)).AsInteger
            Else
                Return Result.Cancelled
            End If
        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try

        Dim fManager As FamilyManager = doc.FamilyManager
        Dim PramaterName As String = String.Empty
        Dim objValue As Object = Nothing
        'récupère tous les paramètres X existant.
        Dim XparameterList As New List(Of Integer)
        For i = 1 To NodeCount Step 1
            If Not FindFamilyParaByName(doc.FamilyManager, "X" + i.ToString) Is Nothing Then
                XparameterList.Add(i)
            End If
        Next

        Dim paraConnAssigned As New List(Of Integer)
        ' Each index n with an existing X<n>_IndexConnector goes to the dialog as already
        ' assigned. With 3 connectors and only X1_IndexConnector and X3_IndexConnector present,
        ' the list is {1, 3}.
        For i = 1 To NodeCount Step 1
            PramaterName = "X" + i.ToString + "_IndexConnector"
            If Not FindFamilyParaByName(doc.FamilyManager, PramaterName) Is Nothing Then
                paraConnAssigned.Add(i)
            End If
        Next
        ' The pre-reads use the connector index as n, so connector index 2 reads X2_IndexConnector
        ' and X2_CanBeCut. Only Integer results replace the defaults.
        PramaterName = "X" + ConnectorIndexValue.ToString + "_IndexConnector"
        objValue = ParameterUtils.GetFamilyParameterValue(doc, fManager, PramaterName)
        If TypeOf objValue Is Integer Then XparameterIndexValue = CInt(objValue)
        PramaterName = "X" + ConnectorIndexValue.ToString + "_CanBeCut"
        objValue = ParameterUtils.GetFamilyParameterValue(doc, fManager, PramaterName)
        If TypeOf objValue Is Integer Then CanBeCut = CInt(objValue)

        Dim winXcIndex = New XcIndexAssigner()
        ' Making Revit's main window the owner of the WPF window keeps the modal dialog above
        ' Revit.
        Dim WinHelp As New WindowInteropHelper(winXcIndex) With {.Owner = uiapp.MainWindowHandle}
        With winXcIndex
            .ObjProperties.NbConnectors = NodeCount
            .ObjProperties.ConnectorIndexValue = ConnectorIndexValue
            .ObjProperties.XparameterIndexValue = XparameterIndexValue
            .ObjProperties.CanBeCut = CanBeCut
            .ObjProperties.ListAssignedConnectors = paraConnAssigned
            ' The dialog accepts indices from 1 to NodeCount inclusive and no empty value; with 4
            ' connectors that is 1 to 4.
            .ObjProperties.ValueContraint.MinInclusive = 1
            .ObjProperties.ValueContraint.MaxInclusive = NodeCount
            .ObjProperties.ValueContraint.Nullable = False
            .ShowDialog()
        End With

        ' ici test result de la form
        If winXcIndex.DialogResult.HasValue Then
            ' A dialog closed without a result, or with False, ends the command before any
            ' transaction starts, so the document is untouched.
            If winXcIndex.DialogResult.Value Then
                ' GoAssignParameters
                ConnectorIndexValue = winXcIndex.ObjProperties.ConnectorIndexValue
                ' The values edited in the dialog replace the pre-read ones and decide which
                ' parameters are written and with what.
                XparameterIndexValue = winXcIndex.ObjProperties.XparameterIndexValue
                CanBeCut = winXcIndex.ObjProperties.CanBeCut
            Else
                Return Result.Cancelled
            End If
        Else
            Return Result.Cancelled
        End If

        ' Both parameters are written in one transaction, so an exception in either step rolls
        ' back both.
        Using t As New Transaction(doc)
            Try
                t.Start("Assigne l'index X(n)_ du connecteur")
                Dim FamilyPara As FamilyParameter = Nothing
                Dim name As String = String.Empty
                'ajoute ou met à jour le paramètre XN préféré du connecteur
                name = "X" + XparameterIndexValue.ToString + "_IndexConnector"
                ' Parameter names use the chosen X index while the formula holds the connector
                ' index, so X index 3 with connector 5 gives X3_IndexConnector = 5. A missing
                ' parameter is created; an existing one is used only when override is on,
                ' otherwise FamilyPara stays Nothing and the step is skipped.
                If Not ExistFamilyParameter(doc.FamilyManager, name) Then
                    FamilyPara = ParameterUtils.AddFamilyParameter(doc, name, New ForgeTypeId(), SpecTypeId.Int.Integer, True)
                ElseIf winXcIndex.ObjProperties.OverrideParameters = True Then
                    FamilyPara = FindFamilyParaByName(doc.FamilyManager, name)
                End If

                If Not FamilyPara Is Nothing Then
                    SetFormula(doc, FamilyPara, ConnectorIndexValue.ToString, winXcIndex.ObjProperties.OverrideParameters)
                    doc.FamilyManager.SetDescription(FamilyPara, "Défini l'index (Id) du connecteur correspondant au paramètre X(n)")
                End If

                ' Resetting here stops the CanBeCut step from reusing the IndexConnector parameter
                ' when X<n>_CanBeCut exists and override is off.
                FamilyPara = Nothing
                name = String.Empty
                name = "X" + XparameterIndexValue.ToString + "_CanBeCut"
                'Ajoute ou met à jour le paramètre X(n)_CanBeCut de chaque connecteur
                If Not ExistFamilyParameter(doc.FamilyManager, name) Then
                    FamilyPara = ParameterUtils.AddFamilyParameter(doc, name, New ForgeTypeId(), SpecTypeId.Int.Integer, True)
                ElseIf winXcIndex.ObjProperties.OverrideParameters = True Then
                    FamilyPara = FindFamilyParaByName(doc.FamilyManager, name)
                End If

                If Not FamilyPara Is Nothing Then
                    ' The formula is the literal 0 or 1, matching the description set on the next
                    ' line.
                    SetFormula(doc, FamilyPara, CanBeCut.ToString, winXcIndex.ObjProperties.OverrideParameters)
                    doc.FamilyManager.SetDescription(FamilyPara, "0 Ne peut pas être coupé" + vbCrLf + "1 Peut être coupé")
                End If

                t.Commit()
            Catch ex As Exception
                ' Rolling back leaves the family as it was before the command; the error text is
                ' shown and Failed is returned.
                t.RollBack()
                TaskDialog.Show("Erreur", ex.Message)
                Return Result.Failed
            End Try
        End Using

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Returns False when no document is active or the active document is not a family, so the
    ''' command is unavailable outside family editing.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' only enable this command when a family document is open.
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Dim doc As Document = applicationData.ActiveUIDocument.Document
            Return doc.IsFamilyDocument
        End If
        Return False
    End Function

    ''' <summary>
    ''' Scans the family parameters linearly and returns the first whose name matches, or Nothing.
    ''' Under Option Compare Text the match is case-insensitive, so x1_indexconnector finds
    ''' X1_IndexConnector.
    ''' </summary>
    Private Function FindFamilyParaByName(fManager As FamilyManager, name As String) As FamilyParameter
        Dim result As FamilyParameter = Nothing
        For Each fp As FamilyParameter In fManager.Parameters
            If fp.Definition.Name = name Then
                result = fp
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Runs the same case-insensitive scan as FindFamilyParaByName but reports only whether a match
    ''' exists; bResult starts as False.
    ''' </summary>
    Private Function ExistFamilyParameter(fManager As FamilyManager, FindParameterName As String) As Boolean
        Dim bResult As Boolean
        For Each fp As FamilyParameter In fManager.Parameters
            If fp.Definition.Name = FindParameterName Then
                bResult = True
                Exit For
            End If
        Next
        Return bResult
    End Function

    ''' <summary>
    ''' Acts only on parameters that accept formulas, writing Expression when the parameter has no
    ''' formula, or when it has one and Override is True. Returns the number of successful
    ''' SetFormula calls. A rejected formula shows an error dialog instead of throwing, so the
    ''' surrounding transaction still commits.
    ''' </summary>
    Private Function SetFormula(doc As Document, fParam As FamilyParameter, Expression As String, [Override] As Boolean) As Integer
        Dim iCpt As Integer
        Dim bParaHasFormula As Boolean
        If fParam IsNot Nothing Then
            If fParam.CanAssignFormula Then
                If fParam.Formula Is Nothing Or bParaHasFormula = True Then
                    Try
                        doc.FamilyManager.SetFormula(fParam, Expression)
                        iCpt += 1
                    Catch ex As Exception
                        ShowErrorDialog("Erreur de formule", Expression)
                    End Try
                End If
                If Not fParam.Formula Is Nothing And [Override] = True Then
                    Try
                        doc.FamilyManager.SetFormula(fParam, Expression)
                        iCpt += 1
                    Catch ex As Exception
                        ShowErrorDialog("Erreur de formule", Expression)
                    End Try
                End If
            End If
        End If
        Return iCpt
    End Function
    ''' <summary>
    ''' Formats with at most two decimals: 3.456 gives 3.46, 2.5 gives 2.5 and 4.0 gives 4.
    ''' </summary>
    Private Function RealString(ByVal a As Double) As String
        Return a.ToString("0.##")
    End Function

    ''' <summary>
    ''' Shows an error dialog without Revit's automatic title prefix, with the message as the main
    ''' instruction.
    ''' </summary>
    Private Sub ShowErrorDialog(title As String, message As String)
        Dim td = New TaskDialog(title)
        td.MainInstruction = message
        td.TitleAutoPrefix = False
        td.MainIcon = TaskDialogIcon.TaskDialogIconError
        td.Show()
    End Sub
 
End Class
End Namespace
