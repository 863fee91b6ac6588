' Creates or updates per-branch X<n>_ family parameters in a family document, as chosen in the
' AssignXParameters dialog: diameter text plus three integer union settings. Execute gathers
' connectors named Raccord and, for each, finds the family parameter tied to a built-in connector
' parameter, then passes those names and the part type to the dialog. After confirmation, one
' transaction loops over branches 1 to BranchCount for each enabled kind. Each loop creates
' missing parameters or, with override, fetches existing ones, and SetFormula writes either a
' fixed value or a formula. SetFormula tallies new and replaced formulas in two counters that the
' closing summary dialog reports.
Option Compare Text
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.WPF
Imports System.Windows.Interop
Namespace Gravity.API.Parameter.Tools
''' <summary>
''' Manual transaction mode means Execute opens its own Transaction for the parameter writes.
''' </summary>
<Transaction(TransactionMode.Manual)>
Public Class CmdXParameterAssigner
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private m_app As Application
    Private m_doc As Document
    ''' <summary>
    ''' Execute sets this at its start, and SetFormula writes through it, so SetFormula may only run
    ''' after Execute has assigned it.
    ''' </summary>
    Private m_Manager As FamilyManager = Nothing
    ''' <summary>
    ''' Counts parameters that had no formula and received one; the summary dialog reads it.
    ''' </summary>
    Private m_AssignedCount As Integer
    ''' <summary>
    ''' Counts existing formulas replaced because override was chosen.
    ''' </summary>
    Private m_OverrideCount As Integer
    ''' <summary>
    ''' Holds a single double-quote character, used to wrap text formulas.
    ''' </summary>
    Const quote As String = """"

    Public Property OverrideCount As Integer
        Get
            Return m_OverrideCount
        End Get
        Set(value As Integer)
            m_OverrideCount = value
        End Set
    End Property

    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiapp.ActiveUIDocument
        m_doc = uiDoc.Document
        m_app = uiapp.Application
        m_Manager = m_doc.FamilyManager
        ' This helper does the existence checks and lookups for the X<n>_ parameters in the loops
        ' below.
        Dim xParaHelper = New FamilyParameterAssigner(m_app, m_doc)
        Dim PartType As String = ParameterUtils.GetFamilyPartType(m_doc)
        Dim ListDiameters As List(Of String)

        ' Only connectors named Raccord are kept, and under Option Compare Text that name match is
        ' case-insensitive.
        Dim ConnectorList As List(Of ConnectorElement) = GetConnectorElement(m_doc)
        ListDiameters = New List(Of String)
        ParameterUtils.ListElementsConnector(m_doc)
        For Each ConnElement As ConnectorElement In ConnectorList
            ' Each connector contributes the name of the family parameter tied to a built-in
            ' connector parameter, or an empty string. ListDiameters therefore keeps one entry per
            ' connector in collector order, e.g. {A, "", C} when the second connector has no
            ' association.
            Dim ParaName As String = GetAssociatedDiameterParameter(ConnElement, CType(-1133415, BuiltInParameter))
            ListDiameters.Add(ParaName)
        Next

        Dim winXParameter = New AssignXParameters(PartType, ListDiameters)
        ' Making Revit's main window the owner of the WPF window keeps the modal dialog above
        ' Revit.
        Dim WinHelp As New WindowInteropHelper(winXParameter) With {.Owner = uiapp.MainWindowHandle}
        winXParameter.ShowDialog()

        ' No result, or False, means the user cancelled, and nothing has been written yet.
        If winXParameter.DialogResult.HasValue Then
            If winXParameter.DialogResult.Value Then
                ' GoAssignParameters  
            Else
                Return Result.Cancelled
            End If
        Else
            Return Result.Cancelled
        End If

        ' All four parameter kinds are written in one transaction, so an exception in any loop
        ' rolls back every change made in this run.
        Using t As New Transaction(m_doc)
            Try
                t.Start("Assigne des paramètres X")
                If winXParameter.ObjProperties.AssignX_Diameter = True Then
                    ' Adds one X<i>_Diameter text parameter per branch, from 1 to BranchCount; a
                    ' BranchCount of 0 or less runs no iteration.
                    For i As Integer = 1 To winXParameter.ObjProperties.BranchCount Step 1 'Jusqu'à N derniers connecteurs(Revit-X)
                        Dim FamilyPara As FamilyParameter = Nothing
                        Dim name As String = String.Empty

                        name = "X" + i.ToString + "_Diameter"
                        ' Missing parameters are created, and existing ones are fetched only with
                        ' override on; otherwise FamilyPara stays Nothing and that branch is
                        ' skipped. The same pattern repeats for the other three kinds.
                        If Not xParaHelper.ExistParameter(m_Manager, name) Then
                            FamilyPara = ParameterUtils.AddFamilyParameter(m_doc, name, New ForgeTypeId(), SpecTypeId.String.Text, True)
                        ElseIf winXParameter.ObjProperties.OverrideParameters = True Then
                            FamilyPara = xParaHelper.GetParameter(m_Manager, name)
                        End If

                        If FamilyPara IsNot Nothing Then
                            ' Both the fixed value and the formula pass through
                            ' FormatDiameterFormula to get this branch's piece, then through
                            ' FormatParameterType_Text. The diameter is therefore always stored as
                            ' a quoted text literal.
                            If winXParameter.ObjProperties.ChooseValue Then
                                Dim Expresse As String = FormatDiameterFormula(i, winXParameter.ObjProperties.X_Diameter_Value)
                                SetFormula(FamilyPara, FormatParameterType_Text(Expresse), winXParameter.ObjProperties.OverrideParameters)
                            Else
                                Dim Expresse As String = FormatDiameterFormula(i, winXParameter.ObjProperties.X_Diameter_Formula)
                                SetFormula(FamilyPara, FormatParameterType_Text(Expresse), winXParameter.ObjProperties.OverrideParameters)
                            End If
                        End If
                    Next
                End If

                '---------------------------------------------------------------------------------------------------------------------------------------
                If winXParameter.ObjProperties.AssignX_UnionMayBe = True Then
                    ' Union flags are integer parameters: a fixed value is written as its string
                    ' form and a formula exactly as typed, without quoting.
                    For i As Integer = 1 To winXParameter.ObjProperties.BranchCount Step 1 'Jusqu'à N derniers connecteurs(Revit-X)

                        Dim FamilyPara As FamilyParameter = Nothing
                        Dim name As String = String.Empty

                        name = "X" + i.ToString + "_UnionMayBe"
                        If Not xParaHelper.ExistParameter(m_Manager, name) Then
                            FamilyPara = ParameterUtils.AddFamilyParameter(m_doc, name, New ForgeTypeId(), SpecTypeId.Int.Integer, True)
                        ElseIf winXParameter.ObjProperties.OverrideParameters = True Then
                            FamilyPara = xParaHelper.GetParameter(m_Manager, name)
                        End If

                        If FamilyPara IsNot Nothing Then
                            If winXParameter.ObjProperties.ChooseValue Then
                                SetFormula(FamilyPara, winXParameter.ObjProperties.X_UnionMayBe_Value.ToString, winXParameter.ObjProperties.OverrideParameters)
                            Else
                                SetFormula(FamilyPara, winXParameter.ObjProperties.X_UnionMayBe_Formula, winXParameter.ObjProperties.OverrideParameters)
                            End If
                        End If

                    Next
                End If

                '---------------------------------------------------------------------------------------------------------------------------------------
                If winXParameter.ObjProperties.AssignX_UnionWith = True Then
                    ' Uses the same create-or-override pattern for the X<i>_UnionWith integer
                    ' parameters.
                    For i As Integer = 1 To winXParameter.ObjProperties.BranchCount Step 1 'Jusqu'à N derniers connecteurs(Revit-X)
                        Dim FamilyPara As FamilyParameter = Nothing
                        Dim name As String = String.Empty
                        name = "X" + i.ToString + "_UnionWith"
                        If Not xParaHelper.ExistParameter(m_Manager, name) Then
                            FamilyPara = ParameterUtils.AddFamilyParameter(m_doc, name, New ForgeTypeId(), SpecTypeId.Int.Integer, True)
                        ElseIf winXParameter.ObjProperties.OverrideParameters = True Then
                            FamilyPara = xParaHelper.GetParameter(m_Manager, name)
                        End If

                        If FamilyPara IsNot Nothing Then
                            If winXParameter.ObjProperties.ChooseValue Then
                                SetFormula(FamilyPara, winXParameter.ObjProperties.X_UnionWith_Value.ToString, winXParameter.ObjProperties.OverrideParameters)
                            Else
                                SetFormula(FamilyPara, winXParameter.ObjProperties.X_UnionWith_Formula, winXParameter.ObjProperties.OverrideParameters)
                            End If
                        End If
                    Next
                End If
                '---------------------------------------------------------------------------------------------------------------------------------------
                If winXParameter.ObjProperties.AssignX_TypesUnion = True Then
                    ' X<i>_TypeUnion parameters differ from the other kinds only in being placed
                    ' in the Graphics group when created.
                    For i As Integer = 1 To winXParameter.ObjProperties.BranchCount Step 1 'Jusqu'à N derniers connecteurs(Revit-X)
                        Dim FamilyPara As FamilyParameter = Nothing
                        Dim name As String = String.Empty
                        name = "X" + i.ToString + "_TypeUnion"
                        If Not xParaHelper.ExistParameter(m_Manager, name) Then
                            FamilyPara = ParameterUtils.AddFamilyParameter(m_doc, name, GroupTypeId.Graphics, SpecTypeId.Int.Integer, True)
                        ElseIf winXParameter.ObjProperties.OverrideParameters = True Then
                            FamilyPara = xParaHelper.GetParameter(m_Manager, name)
                        End If

                        If FamilyPara IsNot Nothing Then
                            If winXParameter.ObjProperties.ChooseValue Then
                                SetFormula(FamilyPara, winXParameter.ObjProperties.X_TypesUnion_Value.ToString, winXParameter.ObjProperties.OverrideParameters)
                            Else
                                SetFormula(FamilyPara, winXParameter.ObjProperties.X_TypesUnion_Formula, winXParameter.ObjProperties.OverrideParameters)
                            End If
                        End If
                    Next
                End If
                t.Commit()
            Catch ex As Exception
                ' Setting message lets Revit show the error once Failed is returned; the rollback
                ' discards every parameter added in this run.
                message = ex.Message
                t.RollBack()
                Return Result.Failed
            End Try

        End Using
        ' The summary uses plural wording when either count exceeds 1 and singular wording
        ' otherwise, so 3 assigned and 0 replaced takes the plural branch. A generic success
        ' message appears when nothing was assigned or replaced.
        If m_AssignedCount > 0 Or m_OverrideCount > 0 Then
            If m_AssignedCount > 1 Or m_OverrideCount > 1 Then
                TaskDialog.Show("Assigne des paramètres X", m_AssignedCount.ToString + " paramètres X ont été Assignés avec succès !." + vbCrLf + m_OverrideCount.ToString + " paramètres X ont été remplacés avec succès !.")
            Else
                TaskDialog.Show("Assigne des paramètres X", m_AssignedCount.ToString + " paramètres X a été Assigné avec succès !." + vbCrLf + m_OverrideCount.ToString + " paramètres X a été remplacé avec succès !.")
            End If
        Else
            TaskDialog.Show("Assigne des paramètres X_Diameter", "La fonction c'est terminée avec succès !.")
        End If

        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Splits Expression on ';' and, when there is more than one piece, returns the piece for this
    ''' branch: 'A;B;C' with Index 2 gives 'B'. A single piece is used for every branch. An Index
    ''' beyond the number of pieces throws, which Execute catches and rolls back.
    ''' </summary>
    Private Function FormatDiameterFormula(Index As Integer, Expression As String) As String
        Dim ExpressionFinal = Expression
        Dim str As List(Of String) = Expression.Split(";"c).ToList
        If str.Count > 1 Then
            ExpressionFinal = str.Item(Index - 1)
        End If
        Return ExpressionFinal
    End Function

    ''' <summary>
    ''' Scans every family parameter's associated parameters for one with the same Id as this
    ''' connector's built-in parameter, owned by this same connector. The last match wins, and an
    ''' empty string means there is no association.
    ''' </summary>
    Private Function GetAssociatedDiameterParameter(ConnElement As ConnectorElement, Bic As BuiltInParameter) As String
        'Il Faut détecter le paramètre famille associé du connecteur, même si c'est le "Diamètre"  
        ' ou Largeur et Hauteur (cela détermine que c'est un cable Tray ou une Gaine)
        Dim ParaName = String.Empty
        ' A connector without this built-in parameter yields an empty name.
        Dim connParameter As Autodesk.Revit.DB.Parameter = ConnElement.get_Parameter(Bic)
        If connParameter Is Nothing Then Return ParaName
        Dim fParam As FamilyParameter
        For Each fParam In m_doc.FamilyManager.Parameters
            If fParam.AssociatedParameters.Size > 0 Then
                For Each p As Autodesk.Revit.DB.Parameter In fParam.AssociatedParameters
                    If connParameter.Id = p.Id Then
                        ' The built-in parameter Id is the same on every connector, so the owning
                        ' element must also match, or another connector's association would be
                        ' taken.
                        If p.Element.Id = ConnElement.Id Then
                            ParaName = fParam.Definition.Name
                        End If
                    End If
                Next
            End If
        Next

        Return ParaName

    End Function

    ''' <summary>
    ''' Removes every '=' and double quote, then wraps what remains in quotes, so =D1 becomes "D1"
    ''' and "50" stays "50". The result is always a text literal, never a reference.
    ''' </summary>
    Private Function FormatParameterType_Text(Value As String) As String
        Value = Value.Replace("=", String.Empty)
        Value = Value.Replace(quote, String.Empty)
        Return quote + Value + quote
    End Function

    ''' <summary>
    ''' Acts only on parameters that accept formulas. With no formula, the expression is set and
    ''' m_AssignedCount increases; an existing formula is replaced, and m_OverrideCount increases,
    ''' only when Override is True. A rejected expression shows an error dialog, counts nothing and
    ''' is not rethrown, so the transaction continues.
    ''' </summary>
    Private Sub SetFormula(fParam As FamilyParameter, Expression As String, [Override] As Boolean)
        Dim bParaHasFormula As Boolean
        If fParam IsNot Nothing Then
            If fParam.CanAssignFormula Then
                If fParam.Formula Is Nothing Or bParaHasFormula = True Then
                    Try
                        m_Manager.SetFormula(fParam, Expression)
                        m_AssignedCount += 1
                    Catch ex As Exception
                        ShowErrorDialog("Erreur de formule", Expression)
                    End Try
                ElseIf [Override] = True Then
                    Try
                        m_Manager.SetFormula(fParam, Expression)
                        m_OverrideCount += 1
                    Catch ex As Exception
                        ShowErrorDialog("Erreur de formule", Expression)
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects every ConnectorElement and keeps those named Raccord, compared case-insensitively
    ''' under Option Compare Text.
    ''' </summary>
    Private Function GetConnectorElement(doc As Document) As List(Of ConnectorElement)
        Dim filter = New ElementClassFilter(GetType(ConnectorElement))
        Dim Collector = New FilteredElementCollector(doc)
        Collector.WherePasses(filter)
        Dim elements = From element In Collector
                       Where element.Name = "Raccord"
                       Select element
        Return elements.Cast(Of ConnectorElement)().ToList
    End Function

    ''' <summary>
    ''' The command is unavailable when no document is active or the active document is not a
    ''' family.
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
    ''' Shows an error dialog without Revit's title prefix, with the failing expression as the main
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
