' Lets the user set the formulas of the UnionsMayBe and Table_Dim family parameters through a
' dialog, then writes them in one transaction. Execute reads the size table names and the current
' Table_Dim value and formula, and turns the current UnionsMayBe integer into a sum expression for
' CFFamilyParameter. For each parameter that exists, OverWriteParameter asks whether to overwrite,
' and its answer, kept in m_ApplyFormula, drives SetFormula, which counts each formula written.
' Option Compare Text makes the string = and <> comparisons here case-insensitive, including name
' matching in ExistParameter.
Option Compare Text

Imports System.Text
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.WIN.Parameter

Namespace Gravity.API.Parameter.Tools

#Region "Ajouter des Paramètres X"
    <Transaction(TransactionMode.Manual)>
    <Regeneration(RegenerationOption.Manual)>
    <Journaling(JournalingMode.NoCommandData)>
    Public Class CmdSetXParameters
        Implements IExternalCommand, IExternalCommandAvailability
        Private m_app As Autodesk.Revit.ApplicationServices.Application
        Private m_doc As Document
        Private m_Manager As FamilyManager = Nothing
        Private m_AddinVersion As String
        Private m_FamilyParams As Dictionary(Of String, FamilyParam)
        Private m_SharedFile As DefinitionFile
        Private m_SharedFileName As String
        Private m_SharedFullFileName As String
        'Paramètre X
        Private Const UnionsMayBe_ParameterName As String = "UnionsMayBe"
        Private m_UnionsMayBe_Exist As Boolean
        ''' <summary>
        ''' Integer stored in UnionsMayBe for the current type, set by GetExpression_UnionsMayBe. It
        ''' stays 0 when the parameter is missing or its storage is not Integer.
        ''' </summary>
        Private m_UnionsMayBe_HoldValue As Integer
        ''' <summary>
        ''' Sum expression rebuilt from that integer. It is shown as the old value in the overwrite
        ''' prompt, in place of the parameter's real formula.
        ''' </summary>
        Private m_UnionsMayBe_HoldFormula As String
        Private m_UnionsMayBe_NewValue As Integer
        Private m_UnionsMayBe_NewFormula As String
        Private Const TableDim_ParameterName As String = "Table_Dim"
        Private m_TableDim_Exist As Boolean
        ''' <summary>
        ''' Value and formula of Table_Dim in the current type, read by Execute only when that
        ''' parameter exists.
        ''' </summary>
        Private m_TableDim_HoldValue As String
        Private m_TableDim_HoldFormula As String
        Private m_TableDim_NewValue As String
        Private m_TableDim_NewFormula As String
        ''' <summary>
        ''' Holds the first size table name, or the string value of Table_Dim on the owner family.
        ''' ExistParameterTableDim tests it against the empty string.
        ''' </summary>
        Private m_LookupTableName As String
        Private m_FamilySizeTable As FamilySizeTable
        ''' <summary>
        ''' All size table names, filled by GetLookupTable. It stays Nothing when the family has no
        ''' size table, and the dialog then receives Nothing.
        ''' </summary>
        Private m_LookupTable_list As IList(Of String)
        Private m_PathParametersFiles As String
        Private m_PathSharedParametersFiles As String
        ''' <summary>
        ''' Set once the user ticks "Appliquer pour tout". Later prompts are then skipped and reuse
        ''' the decision held in m_ApplyFormula.
        ''' </summary>
        Private m_ApplyActionAlls As Boolean
        ''' <summary>
        ''' The latest overwrite decision. SetFormula replaces an existing formula only while this
        ''' is True.
        ''' </summary>
        Private m_ApplyFormula As Boolean
        'Compteur de paramètre X affecter
        Private m_AssignedCount As Integer
        Public Sub New()

        End Sub
        Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim uiApp As UIApplication = CommandData.Application
            Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
            MessageManager.MessageBuff = New StringBuilder()
            m_doc = uiDoc.Document
            m_app = uiApp.Application
            m_AddinVersion = m_app.VersionNumber
            m_Manager = m_doc.FamilyManager
            ' Called for its side effects. It fills m_LookupTable_list and m_LookupTableName,
            ' which the dialog and ExistParameterTableDim read next.
            GetLookupTable()
            ' The old Table_Dim value and formula are read from the current type before the dialog
            ' so they can be shown as starting values.
            If ExistParameter(m_Manager.GetParameters, TableDim_ParameterName) Then
                m_TableDim_Exist = True
                Dim famParm As FamilyParameter = m_Manager.Parameter(TableDim_ParameterName)
                If famParm IsNot Nothing Then
                    m_TableDim_HoldValue = m_Manager.CurrentType.AsString(famParm)
                    m_TableDim_HoldFormula = famParm.Formula
                End If
            End If
            ' This replaces the flag just set. ExistParameterTableDim reads that flag and the
            ' table name, so it must run after both; the result is True only when a table name is
            ' known.
            m_TableDim_Exist = ExistParameterTableDim()
            Dim FindSuffix As String = ""
            GetNbXParameters(FindSuffix)
            ' The dialog opens only when at least one of the two parameters exists. Otherwise the
            ' new formulas stay Nothing, and the transaction below changes nothing because
            ' SetFormula receives Nothing parameters.
            If AsUnionsMayBe() Or AsTableDim() Then
                m_UnionsMayBe_HoldFormula = GetExpression_UnionsMayBe(m_UnionsMayBe_HoldValue)
                Dim m_WindowsHandel As IntPtr = uiApp.MainWindowHandle
                Dim FamilyParameters As New CFFamilyParameter(m_AddinVersion)
                FamilyParameters.UnionsMayBe_Value = m_UnionsMayBe_HoldValue
                FamilyParameters.TableDim_list = m_LookupTable_list
                FamilyParameters.TableDim_Expression = m_TableDim_HoldFormula
                FamilyParameters.TableDim_Value = m_TableDim_HoldValue
                FamilyParameters.ShowDialog(New WIN.Common.WindowHandle(m_WindowsHandel))
                ' Any result other than OK disposes the form and cancels before a transaction
                ' opens.
                If FamilyParameters.DialogResult = System.Windows.Forms.DialogResult.OK Then
                    m_UnionsMayBe_NewValue = FamilyParameters.UnionsMayBe_Value
                    m_UnionsMayBe_NewFormula = FamilyParameters.UnionsMayBe_Expression
                    m_TableDim_NewValue = FamilyParameters.TableDim_Value
                    m_TableDim_NewFormula = FamilyParameters.TableDim_Expression
                Else
                    FamilyParameters.Dispose()
                    Return Result.Cancelled
                End If
                FamilyParameters.Dispose()
                FamilyParameters = Nothing
            End If
            Using t = New Transaction(m_doc)
                Try
                    t.Start("Assigne des paramètres X")
                    ' OverWriteParameter sets m_ApplyFormula just before the matching SetFormula
                    ' call. SetFormula is called even for a missing parameter because it does
                    ' nothing on Nothing.
                    If AsUnionsMayBe() Then m_ApplyFormula = OverWriteParameter(UnionsMayBe_ParameterName, m_UnionsMayBe_HoldFormula, m_UnionsMayBe_NewFormula)
                    SetFormula(m_Manager.Parameter(UnionsMayBe_ParameterName), m_UnionsMayBe_NewFormula)
                    ' Table_Dim gets its own decision. If the first prompt set "apply to all",
                    ' this call returns the first answer without asking.
                    If AsTableDim() Then m_ApplyFormula = OverWriteParameter(TableDim_ParameterName, m_TableDim_HoldFormula, m_TableDim_NewFormula)
                    SetFormula(m_Manager.Parameter(TableDim_ParameterName), m_TableDim_NewFormula)
                    t.Commit()
                Catch ex As Exception
                    ' Any exception, including a rejected formula in SetFormula, gets here and undoes both assignments.
                    Message = ex.Message
                    t.RollBack()
                    Return Result.Failed
                End Try
            End Using
            If m_AssignedCount > 0 Then
                If m_AssignedCount > 1 Then
                    TaskDialog.Show("Assigne des paramètres X", m_AssignedCount.ToString & " paramètres X ont été Assignés avec succès !.")
                Else
                    TaskDialog.Show("Assigne des paramètres X", m_AssignedCount.ToString & " paramètre X a été Assigné avec succès !.")
                End If
            Else
                TaskDialog.Show("Assigne des paramètres X", "La fonction c'est terminée avec succès !.")
            End If
            Return Result.Succeeded
        End Function
        ''' <summary>
        ''' Enabled only when the active document is a family document, where the FamilyManager and
        ''' OwnerFamily that Execute relies on apply; with no open document it is disabled.
        ''' </summary>
        Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
            If applicationData.ActiveUIDocument IsNot Nothing Then
                Return applicationData.ActiveUIDocument.Document.IsFamilyDocument
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Permet d'écraser la valeur du paramètre Revit
        ''' </summary>
        ''' <param name="ParameterName"></param>
        ''' <param name="HoldValue"></param>
        ''' <param name="NewValue"></param>
        ''' 
        ''' <returns></returns>
        Private Function OverWriteParameter(ByVal ParameterName As String, ByVal HoldValue As String, ByVal NewValue As String) As Boolean
            ' Holds the earlier decision, which is returned unchanged once the user has chosen
            ' "apply to all".
            Dim OverWrite As Boolean = m_ApplyFormula
            If Not m_ApplyActionAlls Then
                ' AllowCancellation is False, so the dialog closes only through one of the two
                ' command links.
                Dim tdNoHard As New TaskDialog("Assigne des paramètres X") With {
                    .Id = "{82ce888c-0c67-4ca9-b85a-cd643d73b31c}",
                    .MainIcon = TaskDialogIcon.TaskDialogIconWarning,
                    .TitleAutoPrefix = False,
                    .AllowCancellation = False,
                    .MainInstruction = "Paramètre X",
                    .MainContent = "Le paramètre " & ParameterName & " existe déjà !.",
                    .FooterText = "Choisissez l'action à exécuter...",
                    .ExpandedContent = "Ancienne Valeur : " & HoldValue & vbCrLf & "Nouvelle Valeur : " & NewValue,
                    .VerificationText = "Appliquer pour tout..."
                }
                tdNoHard.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Ne pas écraser la valeur du paramètre")
                tdNoHard.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Ecraser la valeur du paramètre")
                ' The default choice keeps the existing formula.
                tdNoHard.DefaultButton = TaskDialogResult.CommandLink1
                Dim result = tdNoHard.Show
                ' VerificationText is set above, so the tick box is present and its state is read
                ' after Show returns.
                If (tdNoHard.VerificationText IsNot Nothing) AndAlso (tdNoHard.VerificationText <> String.Empty) Then
                    Dim VerificationResult = tdNoHard.WasVerificationChecked()
                    If VerificationResult Then
                        ' Verification checked, save settings
                        m_ApplyActionAlls = True
                    End If
                End If
                ' Only the second link means overwrite. The caller stores this answer in
                ' m_ApplyFormula, where it is reused once the box has been ticked.
                Return (result = TaskDialogResult.CommandLink2)
            Else
                Return OverWrite
            End If
        End Function
        ''' <summary>
        ''' Vérifie si un paramètre Revit de ce nom existe
        ''' </summary>
        ''' <param name="FamilyParameter"></param>
        ''' <param name="ParameterName"></param>
        ''' <returns></returns>
        Private Function ExistParameter(ByVal FamilyParameter As IList(Of FamilyParameter), ByVal ParameterName As String) As Boolean
            For Each fParam As FamilyParameter In FamilyParameter
                ' Under Option Compare Text the name test ignores case, so "x1" matches "X1".
                If CType(fParam.Definition, InternalDefinition).Name = ParameterName Then
                    Return True
                End If
            Next
            Return False
        End Function
        Private Sub SetFormula(ByVal fParam As FamilyParameter, ByVal Expression As String)
            Dim OverWrite As Boolean
            If Not fParam Is Nothing Then
                ' Both branches give the same outcome: OverWrite ends up equal to m_ApplyFormula.
                If m_ApplyActionAlls And m_ApplyFormula Then
                    OverWrite = True
                ElseIf m_ApplyFormula Then
                    OverWrite = True
                End If
                ' A formula is written when the parameter has none or overwriting was chosen. A
                ' failed SetFormula is passed on to the caller and not counted.
                If fParam.CanAssignFormula() AndAlso (fParam.Formula Is Nothing Or OverWrite) Then
                    Try
                        m_Manager.SetFormula(fParam, Expression)
                        m_AssignedCount += 1
                    Catch ex As Exception
                        Throw
                    End Try
                End If
            End If
        End Sub
        ''' <summary>
        ''' Compte les paramètres X existants
        ''' </summary>
        ''' <param name="FindSuffix"></param>
        Private Function GetNbXParameters(ByVal FindSuffix As String) As Integer
            Dim famManager As FamilyManager = m_Manager
            Dim params As IList(Of FamilyParameter) = famManager.GetParameters
            Dim nb As Integer = 0
            ' Checks X1 to X4 with the given suffix; an empty suffix tests "X1" through "X4". The
            ' count returned is 0 to 4.
            For index = 1 To 4
                Dim ParameterName As String = "X" & index.ToString & FindSuffix
                If ExistParameter(params, ParameterName) Then
                    nb += 1
                End If
            Next
            Return nb
        End Function
        ''' <summary>
        ''' Renvoie True si la reference existe
        ''' </summary>
        ''' <returns></returns>
        Private Function AsUnionsMayBe() As Boolean
            Dim famParm As FamilyParameter = m_Manager.Parameter(UnionsMayBe_ParameterName)
            Return famParm IsNot Nothing
        End Function
        Private Function GetExpression_UnionsMayBe(ByRef Value As Integer) As String
            ' Assigning Nothing sets the ByRef integer to 0, so a missing parameter yields 0 and
            ' the expression "0".
            Value = Nothing
            Dim Result = "0"
            Dim famParm As FamilyParameter = m_Manager.Parameter(UnionsMayBe_ParameterName)
            If famParm IsNot Nothing Then
                Dim formula As String = famParm.Formula
                Dim id As ElementId = famParm.Id
                Dim p As ParameterElement = CType(m_doc.GetElement(id), ParameterElement)
                Dim desc As String = String.Empty
                Dim value_double As Double, value_elemId As ElementId, value_int As Integer, value_str As String = String.Empty
                ' Only Integer storage fills value_int. Other storage types leave it 0, so the
                ' result stays "0".
                Select Case famParm.StorageType
                    Case StorageType.Double
                        value_double = m_Manager.CurrentType.AsDouble(famParm).Value
                    Case StorageType.ElementId
                        value_elemId = m_Manager.CurrentType.AsElementId(famParm)
                    Case StorageType.[Integer]
                        value_int = m_Manager.CurrentType.AsInteger(famParm).Value
                    Case StorageType.String
                        value_str = m_Manager.CurrentType.AsString(famParm)
                    Case StorageType.None
                End Select
                ' Enum.GetValues returns the members sorted by their unsigned value. The loop
                ' starts at index 1, which skips the first member.
                Dim ht As Array = System.Enum.GetValues(GetType(CsFittingParameterEnum.UnionMayBe))
                If value_int > 0 Then
                    For i As Integer = 1 To ht.Length - 1
                        Dim key = CType(ht.GetValue(i), Integer)
                        ' A member is added when all of its bits are set in the stored integer. If
                        ' the members after the first were 1, 2 and 4, a value of 5 would give "0
                        ' + 1 + 4".
                        If (key And value_int) = key Then
                            Result &= " + " & key.ToString()
                        End If
                    Next
                End If
                Value = value_int
                Return Result
            Else
                Return Result
            End If
        End Function
        ''' <summary>
        ''' Renvoie True si la reference existe
        ''' </summary>
        ''' <returns></returns>
        Private Function AsTableDim() As Boolean
            Dim famParm As FamilyParameter = m_Manager.Parameter(TableDim_ParameterName)
            Return famParm IsNot Nothing
        End Function
        ''' <summary>
        ''' Renvoie True si la table existe
        ''' </summary>
        ''' <returns></returns>
        Private Function ExistParameterTableDim() As Boolean
            ' Short path taken when Table_Dim exists as a family parameter and GetLookupTable
            ' found a table name.
            If m_TableDim_Exist And m_LookupTableName <> String.Empty Then
                Return True
            Else
                ' Otherwise the Table_Dim parameter on the owner family element supplies the name,
                ' and its string value replaces m_LookupTableName.
                Dim param As Autodesk.Revit.DB.Parameter = m_doc.OwnerFamily.LookupParameter(TableDim_ParameterName)
                If param IsNot Nothing Then
                    m_LookupTableName = param.AsString
                    If m_LookupTableName <> String.Empty Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Function
        Private Function GetLookupTable() As FamilySizeTable
            Dim fsmgr As Autodesk.Revit.DB.FamilySizeTableManager
            Dim famSizeTable As Autodesk.Revit.DB.FamilySizeTable = Nothing
            Dim curFamily As Autodesk.Revit.DB.Family = m_doc.OwnerFamily
            fsmgr = Autodesk.Revit.DB.FamilySizeTableManager.GetFamilySizeTableManager(m_doc, curFamily.Id)
            ' A family without size tables leaves the list and name untouched and returns Nothing.
            ' Otherwise the first table name becomes the default.
            If fsmgr IsNot Nothing AndAlso fsmgr.NumberOfSizeTables > 0 Then
                m_LookupTable_list = fsmgr.GetAllSizeTableNames()
                m_LookupTableName = m_LookupTable_list(0)
                famSizeTable = fsmgr.GetSizeTable(m_LookupTableName)
            End If
            Return famSizeTable
        End Function
    End Class
#End Region


End Namespace
