' Adds IFC shared parameters to the open family document and gives the IfcDescription, IfcExportAs
' and IfcExportType parameters their formulas. The constructor reads the shared parameter folder
' and file name from the current user's registry. The caller then passes a loaded DefinitionFile
' to AddSharedParameter, which walks every definition and adds any missing Ifc ones. For those
' three parameters when they already exist, it asks through OverWriteParameter whether to replace
' the formula. m_ApplyFormula and m_ApplyActionAlls carry the user's choice into SetFormula and on
' to later parameters, and with Option Compare Text the name tests made with = and Select Case
' ignore case.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI

Imports Gravity.WPF.IfcTools

Imports Gravity.WIN.Parametres

Imports Gravity.WIN.Common.RegistreUtils

Imports Gravity.API.Common

Imports FamilyParameter = Autodesk.Revit.DB.FamilyParameter
Imports System.Text

Namespace Gravity.API.Parameter.Tools
''' <summary>
''' The FamilyManager calls here change the document, so the caller must have a Revit transaction
''' open; this class starts none.
''' </summary>
Public Class IfcParameterAssigner

    Private m_doc As Document
    Private m_Manager As FamilyManager = Nothing

    Private m_AddinVersion As String

    Private m_SharedFileName As String
    Private m_SharedFullFileName As String
    Private m_PathParametersFiles As String
    Private m_PathSharedParametersFiles As String
    Private m_IfcExportAs As String
    Private m_IfcExportType As String
    Private m_IfcDescription As String
    Private m_IfcExportAs_Exist As Boolean
    Private m_IfcExportType_Exist As Boolean
    Private m_IfcDescription_Exist As Boolean
    ''' <summary>
    ''' Set once the user ticks the dialog checkbox and never cleared, so the choice holds for the
    ''' rest of this instance's life.
    ''' </summary>
    Private m_ApplyActionAlls As Boolean
    ''' <summary>
    ''' Holds the last overwrite decision and starts as False. SetFormula reads it, and
    ''' OverWriteParameter returns it again once m_ApplyActionAlls is set.
    ''' </summary>
    Private m_ApplyFormula As Boolean

    ''' <summary>
    ''' Counts only the formulas that SetFormula assigned without an exception.
    ''' </summary>
    Private m_AssignedCount As Integer

    Private m_MessageBuff As StringBuilder

    Public Sub New(App As Application, doc As Document, AddinVersion As String)

        m_doc = doc
        m_Manager = doc.FamilyManager
        m_AddinVersion = AddinVersion

        m_MessageBuff = New StringBuilder

        ' Resolves the file name at construction so SharedFileName is ready for error messages
        ' before AddSharedParameter runs.
        GetSharedParameterFile()
    End Sub

    Public ReadOnly Property SharedFileName() As String
        Get
            Return m_SharedFileName
        End Get
    End Property

    Public ReadOnly Property SharedFullFileName() As String
        Get
            Return m_SharedFullFileName
        End Get
    End Property

    Public ReadOnly Property MessageBuff() As StringBuilder
        Get
            Return m_MessageBuff
        End Get
    End Property


    Public ReadOnly Property AssignedCount() As Integer
        Get
            Return m_AssignedCount
        End Get
    End Property

    Private Function GetSharedParameterFile() As String
        m_PathParametersFiles = CsRegistre.GetRegSZ(RegRootKey.CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "PathParametersFiles", String.Empty, False)
        m_SharedFileName = CsRegistre.GetRegSZ(RegRootKey.CURRENT_USER, m_AddinVersion, "AUTOPARAMETER", "SharedFileName", "Shared Parameter Gravity.txt", False)
        ' Path.Combine with an empty folder returns the bare file name, which then resolves
        ' against the process's current directory.
        m_SharedFullFileName = IO.Path.Combine(m_PathParametersFiles, SharedFileName)
        Return SharedFullFileName
    End Function

    Private Function ExistSharedParameterFile() As Boolean
        Return IO.File.Exists(SharedFullFileName)
    End Function

    Public Function AddSharedParameter(ByVal SharedParameterFile As DefinitionFile) As Boolean
        'Gestion des fichiers partagés
        If SharedParameterFile Is Nothing Then
            m_MessageBuff.AppendLine(SharedFileName & " à un format invalide !.")
            Return False
        End If

        For Each mGroup As DefinitionGroup In SharedParameterFile.Groups
            For Each mSharedDef As Autodesk.Revit.DB.ExternalDefinition In mGroup.Definitions
                Dim existe As Boolean
                Dim newParam As FamilyParameter

                ' Read again for each definition so that parameters added on earlier passes are
                ' treated as existing.
                Dim mfamilyParams As IList(Of FamilyParameter) = m_Manager.GetParameters()

                existe = ExistParameter(mfamilyParams, mSharedDef.Name)
                If existe = False Then
                    Try
                        ' StartsWith is not governed by Option Compare and is case-sensitive here.
                        ' Missing definitions without the exact "Ifc" prefix are skipped entirely.
                        ' New ones become type parameters (isInstance False) in the IFC group.
                        If mSharedDef.Name.StartsWith("Ifc") Then
                            newParam = m_Manager.AddParameter(mSharedDef, GroupTypeId.Ifc, False)
                            ' "Description" is a formula that refers to another parameter, whereas
                            ' ExportAs and ExportType receive quoted text that evaluates as a
                            ' string constant.
                            Select Case mSharedDef.Name
                                Case "IfcDescription"
                                    SetFormula(newParam, "Description")
                                Case "IfcExportAs"
                                    SetFormula(newParam, GetIFC_ExportAs())
                                Case "IfcExportType"
                                    SetFormula(newParam, """" & ParameterUtils.GetFamilyPartType(m_doc) & """")
                            End Select
                        End If
                        ' Once a definition has been added or skipped here, it never reaches the
                        ' overwrite handling below.
                        Continue For
                    Catch ex As Exception
                        ' The first failure stops the whole run, and parameters added before it
                        ' stay in the family.
                        m_MessageBuff.AppendLine(ex.Message)
                        Return False
                    End Try
                End If

                'Gestion des paramètres IFC : ExporterasIfc , ExporterType et Description
                If mSharedDef.Name = "IfcDescription" Or mSharedDef.Name = "IfcExportAs" Or mSharedDef.Name = "IfcExportType" Then

                    Dim familyParam As FamilyParameter = m_Manager.Parameter(mSharedDef.Name)

                    If Not familyParam Is Nothing Then
                        Dim holdFormula = familyParam.Formula
                        Dim holdParamId As Autodesk.Revit.DB.ElementId = familyParam.Id
                        Dim paramElement As ParameterElement = CType(m_doc.GetElement(holdParamId), ParameterElement)

                        Dim bStr = String.Empty
                        Dim Fbool As Boolean
                        Dim bNum As Double
                        Dim bInt As Integer

                        ' The current type's value is read according to its storage type, and only
                        ' the String result is stored in the m_Ifc field that matches the name.
                        Select Case familyParam.StorageType
                            Case Autodesk.Revit.DB.StorageType.Double
                                bNum = m_Manager.CurrentType.AsDouble(familyParam)
                            Case Autodesk.Revit.DB.StorageType.ElementId
                                Dim tempElemId As ElementId
                                tempElemId = m_Manager.CurrentType.AsElementId(familyParam)
                            Case Autodesk.Revit.DB.StorageType.Integer
                                bInt = m_Manager.CurrentType.AsInteger(familyParam)
                            Case Autodesk.Revit.DB.StorageType.String
                                bStr = m_Manager.CurrentType.AsString(familyParam)
                            Case Autodesk.Revit.DB.StorageType.None
                        End Select

                        Select Case mSharedDef.Name
                            Case "IfcDescription"
                                m_IfcDescription_Exist = True
                                m_IfcDescription = bStr
                                m_ApplyFormula = OverWriteParameter("IfcDescription", holdFormula, "Description")
                                SetFormula(familyParam, "Description")
                            Case "IfcExportAs"
                                m_IfcExportAs_Exist = True
                                m_IfcExportAs = bStr
                                Dim exportAsValue As String = GetIFC_ExportAs()
                                m_ApplyFormula = OverWriteParameter("IfcExportAs", holdFormula, exportAsValue)
                                SetFormula(familyParam, exportAsValue)
                            Case "IfcExportType"
                                m_IfcExportType_Exist = True
                                m_IfcExportType = bStr
                                ' The dialog shows the part type without quotes, while the formula
                                ' set on the next line wraps it in quotes.
                                m_ApplyFormula = OverWriteParameter("IfcExportType", holdFormula, ParameterUtils.GetFamilyPartType(m_doc))
                                SetFormula(familyParam, """" & ParameterUtils.GetFamilyPartType(m_doc) & """")
                        End Select

                    End If
                End If
            Next
        Next

        Return True
    End Function


    ''' <summary>
    ''' When apply-to-all is already set, no dialog appears and the stored m_ApplyFormula is
    ''' returned unchanged. Otherwise the dialog defaults to keeping the value and cannot be
    ''' cancelled, and the result is True only for the second command link.
    ''' </summary>
    Private Function OverWriteParameter(ParameterName As String, HoldValue As String, NewValue As String) As Boolean
        Dim mApplyFormula As Boolean = m_ApplyFormula

        If Not m_ApplyActionAlls Then
            Dim mTaskDialog As TaskDialog = New TaskDialog("Assigne des paramètres Ifc")
            mTaskDialog.Id = "{2749f665-184e-4767-a30e-25747702189a}"
            mTaskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
            mTaskDialog.TitleAutoPrefix = False
            mTaskDialog.AllowCancellation = False
            mTaskDialog.MainInstruction = "Paramètre IFC"
            mTaskDialog.MainContent = "Le paramètre " & ParameterName & " existe déjà !."
            mTaskDialog.FooterText = "Choisissez l'action à exécuter..."
            mTaskDialog.ExpandedContent = "Ancienne Valeur : " & HoldValue & vbCrLf & "Nouvelle Valeur : " & NewValue
            mTaskDialog.VerificationText = "Appliquer pour tout..."
            mTaskDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Ne pas écraser la valeur du paramètre")
            mTaskDialog.AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Ecraser la valeur du paramètre")
            mTaskDialog.DefaultButton = TaskDialogResult.CommandLink1
            Dim mTaskDialogResult As TaskDialogResult = mTaskDialog.Show()

            ' Ticking the checkbox makes this answer apply to every later parameter in the same
            ' run.
            If Not mTaskDialog.VerificationText Is Nothing AndAlso mTaskDialog.VerificationText <> String.Empty AndAlso mTaskDialog.WasVerificationChecked() = True Then
                m_ApplyActionAlls = True 'Apply for all
            End If
            mApplyFormula = (mTaskDialogResult = TaskDialogResult.CommandLink2)
        End If

        Return mApplyFormula
    End Function

    ''' <summary>
    ''' The Name test follows Option Compare Text, so case is ignored. With no match the function
    ''' ends without a Return and yields False, the Boolean default.
    ''' </summary>
    Private Function ExistParameter(FamilyParameter As IList(Of FamilyParameter), ParameterName As String) As Boolean
        For Each fp As FamilyParameter In FamilyParameter
            If CType(fp.Definition, InternalDefinition).Name = ParameterName Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' mapplyFormula ends up True exactly when m_ApplyFormula is True. A formula is written when
    ''' the parameter can take one and either has none yet or overwriting was chosen, so newly added
    ''' parameters always get theirs. An exception from SetFormula is swallowed and not counted, so
    ''' AssignedCount can fall short without any message.
    ''' </summary>
    Private Sub SetFormula(fParam As FamilyParameter, Expression As String)
        Dim mapplyFormula As Boolean
        If m_ApplyActionAlls And m_ApplyFormula = True Then
            mapplyFormula = True
        Else
            If m_ApplyFormula = True Then
                mapplyFormula = True
            End If
        End If

        If fParam.CanAssignFormula AndAlso (fParam.Formula Is Nothing Or mapplyFormula = True) Then
            Try
                m_Manager.SetFormula(fParam, Expression)
                m_AssignedCount += 1
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns a quoted string ready to use as a formula. The four categories named in the
    ''' comments, and -1, map to fixed IFC class names. Any other category is looked up by name in
    ''' the data loaded by FamilyIfcExportAssigner, falling back to IfcBuildingElementProxy when
    ''' loading failed or found no rows. The assigner is built on every call.
    ''' </summary>
    Private Function GetIFC_ExportAs() As String
        Dim familyIfcExportAssigner As FamilyIfcExportAssigner
        Dim FamilyIfcExportAsName As String = String.Empty
        Dim exExportIfce As Boolean = False

        familyIfcExportAssigner = New FamilyIfcExportAssigner(m_AddinVersion)
        If familyIfcExportAssigner.Success Then
            exExportIfce = (familyIfcExportAssigner.DataIfc.Count > 0)
        End If

        Select Case m_doc.OwnerFamily.FamilyCategoryId.Value
            Case -2008055 'PipeAccessory
                FamilyIfcExportAsName = """IfcValveType"""
            Case -2008049 'Pipefitting
                FamilyIfcExportAsName = """IfcPipeFitting"""
            Case -2001160 'PlumbingFixture
                FamilyIfcExportAsName = """IfcFlowTerminal"""
            Case -2001140 'MechanicalEquipment
                FamilyIfcExportAsName = """IfcBuildingElementProxy"""
            Case -1
                FamilyIfcExportAsName = """IfcBuildingElementProxy"""
            Case Else
                If exExportIfce Then
                    Dim categoryName = m_doc.OwnerFamily.FamilyCategory.Name
                    FamilyIfcExportAsName = GetCategoryName(familyIfcExportAssigner.DataIfc, categoryName)

                Else
                    FamilyIfcExportAsName = """IfcBuildingElementProxy"""
                End If
        End Select
        Return FamilyIfcExportAsName
    End Function

    ''' <summary>
    ''' Takes the first item whose CategoryName equals the family's category name, ignoring case
    ''' under Option Compare Text, and wraps its LayerName in double quotes, so IfcPipeSegment
    ''' becomes "IfcPipeSegment". If nothing matches, it returns the quoted proxy name.
    ''' </summary>
    Private Function GetCategoryName(DataIfc As System.Collections.ObjectModel.ObservableCollection(Of DataIfcItem), CategoryName As String) As String
        Dim Result As String = """IfcBuildingElementProxy"""
        Dim mCategoryIFCItem As DataIfcItem = DataIfc.Where(Function(e) e.CategoryName = CategoryName).FirstOrDefault
        If Not mCategoryIFCItem Is Nothing Then
            Result = """" & mCategoryIFCItem.LayerName & """"
        End If
        Return Result
    End Function


End Class
End Namespace
