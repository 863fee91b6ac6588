Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.API.DataExtention

Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' The extended data of a clamp placed on a picked pipe or duct: GetDataExtention checks, before
''' the transaction, that the clamp and pipe/duct schemas are loaded; SetDataExtention (inside
''' it) writes the clamp's data, adds the clamp to its pipe's or duct's ClampIds and copies the
''' system parameters onto the clamp.
''' </summary>
Public Class CsClampDataExtention

    Private ReadOnly m_Doc As Document
    Private ReadOnly m_AddinVersion As String
    Private ReadOnly m_PipeOrDuct As CsSelectionPipeOrDuctUtils

    Public Sub New(doc As Document, AddinVersion As String, PipeOrDuct As CsSelectionPipeOrDuctUtils)
        m_Doc = doc
        m_AddinVersion = AddinVersion
        m_PipeOrDuct = PipeOrDuct
    End Sub

    ''' <summary>Shown as the title of the error dialog.</summary>
    Public Property PromptMessage As String = String.Empty
    ''' <summary>The command's message, to which errors are added.</summary>
    Public Property ExternalMessage As String = String.Empty
    Public Property WriteDatasSuccess As Boolean

    ''' <summary>
    ''' False, with ErrorText set and a dialog shown, when a schema the data needs is not loaded.
    ''' </summary>
    Public Function GetDataExtention(ByRef ErrorText As String) As Boolean
        Dim ClampData As New CsDataClampsUtils(m_Doc, m_AddinVersion, "2.0", DataExtentionConstants.CLAMP_SCHEMABUILDER_SCHEMA_GUID_V2)
        Dim ConduitSchemaGuid As String = If(m_PipeOrDuct.DuctElement IsNot Nothing, DataExtentionConstants.DUCT_SCHEMABUILDER_SCHEMA_GUID_V2, DataExtentionConstants.PIPE_SCHEMABUILDER_SCHEMA_GUID_V2)
        If ClampData.SchemaExist AndAlso ExtensibleStorage.Schema.Lookup(New Guid(ConduitSchemaGuid)) IsNot Nothing Then Return True
        ErrorText = "Les schémas des données étendues (colliers, canalisations) ne sont pas chargés dans ce document."
        ExternalMessage &= ErrorText
        Dim td As New TaskDialog(PromptMessage) With {.MainIcon = TaskDialogIcon.TaskDialogIconError, .MainContent = ErrorText}
        td.Show()
        Return False
    End Function

    ''' <summary>
    ''' Writes the clamp's data (conduit id, anchor face, dependencies, positions, distance from
    ''' the conduit's start) and links the clamp to the conduit. Needs an open transaction.
    ''' </summary>
    Public Sub SetDataExtention(StableRepresentation As String, eClamp As FamilyInstance, PositionOfFace As XYZ, DependencyIds As List(Of ElementId), ByRef ErrorText As String)
        WriteDatasSuccess = False
        Dim Conduit As Element = m_PipeOrDuct.PipeOrDuctElement
        If Conduit Is Nothing Then ErrorText = "Aucune canalisation ou gaine." : Return
        Dim PositionOfElement As XYZ = TryCast(eClamp.Location, LocationPoint).Point

        Dim ClampData As New CsDataClampsUtils(m_Doc, m_AddinVersion, "2.0", DataExtentionConstants.CLAMP_SCHEMABUILDER_SCHEMA_GUID_V2, eClamp)
        With ClampData
            .ElementId = Conduit.Id
            .StableRepresentation = StableRepresentation
            .DependencyIds = DependencyIds
            .PositionOfElement = PositionOfElement
            .PositionOfFace = PositionOfFace
            .LenghtOfStartElement = m_PipeOrDuct.Start.DistanceTo(PositionOfElement)
            .ClampCanBeUpdated = True
        End With
        If Not ClampData.SetDatasExtention() Then ErrorText = ClampData.ErrorMessage : ExternalMessage &= ErrorText : Return

        If m_PipeOrDuct.PipeElement IsNot Nothing Then
            Dim PipeData As New CsDataPipesUtils(m_Doc, m_AddinVersion, "2.0", DataExtentionConstants.PIPE_SCHEMABUILDER_SCHEMA_GUID_V2, m_PipeOrDuct.PipeElement)
            If PipeData.AsData Then PipeData.GetDatasExtention()
            If Not PipeData.ClampIds.Contains(eClamp.Id) Then PipeData.ClampIds.Add(eClamp.Id)
            WriteDatasSuccess = If(PipeData.AsData, PipeData.UpdateDatasExtention(), PipeData.SetDatasExtention())
            CsPlaceClampUtils.SetPipeSystemParameters(eClamp, m_PipeOrDuct.PipeElement)
        Else
            Dim DuctData As New CsDataDuctsUtils(m_Doc, m_AddinVersion, "2.0", DataExtentionConstants.DUCT_SCHEMABUILDER_SCHEMA_GUID_V2, m_PipeOrDuct.DuctElement)
            If DuctData.AsData Then DuctData.GetDatasExtention()
            If Not DuctData.ClampIds.Contains(eClamp.Id) Then DuctData.ClampIds.Add(eClamp.Id)
            WriteDatasSuccess = If(DuctData.AsData, DuctData.UpdateDatasExtention(), DuctData.SetDatasExtention())
            CsPlaceClampUtils.SetDuctSystemParameters(eClamp, m_PipeOrDuct.DuctElement)
        End If
        If Not WriteDatasSuccess Then ErrorText = "Les données de la canalisation n'ont pas pu être écrites." : ExternalMessage &= ErrorText
    End Sub
End Class
End Namespace
