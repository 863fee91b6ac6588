' Reads, writes and erases the extensible-storage entity that a clamp family instance carries for
' one schema, identified by a GUID, and exposes its fields as properties. Both constructors look
' the schema up among the loaded ones. The one taking a clamp also probes the clamp's entity and
' records in AsData and AsError whether usable data is present. The probe leaves the entity in a
' shared field that GetDatasExtention copies into the properties and that WriteDatasExtention
' fills from them and attaches back, so a probe or a new entity must come before any write.
' Distances are exchanged in centimetres, failures are reported through AsError and ErrorMessage
' rather than thrown, and Option Compare Text makes = string comparisons case-insensitive.
Option Compare Text
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Public Class CsDataClampsUtils
    Private m_Doc As Document
    Private m_AddinVersion As String
    Private m_VersionSchema As String
    Private m_Clamp As FamilyInstance
    Private m_ElementId As ElementId
    Private m_ReferenceId As ElementId
    Private m_StableRepresentation As String
    ''' <summary>
    ''' Starts as an empty list, so a write with no assigned dependencies stores an empty list
    ''' rather than Nothing.
    ''' </summary>
    Private m_DependencyIds As IList(Of ElementId) = New List(Of ElementId)
    Private m_PositionOfElement As XYZ
    Private m_PositionOfFace As XYZ
    Private m_LenghtOfStartElement As Double

    ''' <summary>
    ''' These three defaults (0, 0, True) are what a brand-new entity receives, because
    ''' WriteDatasExtention always writes them.
    ''' </summary>
    Private m_ClampType As Integer = 0
    Private m_ClampUpdaterOptions As Integer = 0
    Private m_ClampCanBeUpdated As Boolean = True
    Private m_Reference As Reference

    Private ReadOnly m_ClampSchema As Schema
    Private ReadOnly m_Schemas As IList(Of Schema)
    Private ReadOnly m_SchemaGUID As Guid
    Private m_SchemaExist As Boolean
    Private m_AsDatas As Boolean
    ''' <summary>
    ''' Entity shared by DatasAviable, GetDatasExtention, WriteDatasExtention and EraseDatas; it is
    ''' only meaningful after one of them has set it.
    ''' </summary>
    Private m_Entity As Entity
    Private m_ErrorMessage As String
    Private m_AsError As Boolean
    Private m_DataExtentionStatus As ClampDataStatus

    '** Creating New clamp datas or Updating clamp's datas
    Public Sub New(ByVal doc As Document, ByVal AddinVersion As String, ByVal VersionSchema As String, ByVal SchemaGuid As String)
        Me.m_Doc = doc
        Me.m_AddinVersion = AddinVersion
        Me.m_VersionSchema = VersionSchema
        ' Schema.ListSchemas returns the schemas in memory; when it is empty the lookup is
        ' skipped, SchemaExist stays False and every data method later returns False without
        ' touching the element.
        Me.m_Schemas = Schema.ListSchemas()
        ' New Guid throws a FormatException if the string is not a valid GUID, so a bad argument
        ' fails the constructor.
        Me.m_SchemaGUID = New Guid(SchemaGuid)

        ' If there is no schema there can be no data: 
        If Me.m_Schemas.Count <> 0 Then
            ' Schema.Lookup yields Nothing when no schema with this GUID is loaded, which keeps
            ' SchemaExist False.
            Me.m_ClampSchema = Schema.Lookup(Me.m_SchemaGUID)

            If Not m_ClampSchema Is Nothing Then Me.m_SchemaExist = True
        End If
    End Sub
    '** Erasing, reading and updating datas from selected clamp
    Public Sub New(ByVal doc As Document, ByVal AddinVersion As String, ByVal VersionSchema As String, ByVal SchemaGuid As String, ByVal Clamp As FamilyInstance)
        Me.m_Doc = doc
        Me.m_AddinVersion = AddinVersion
        Me.m_VersionSchema = VersionSchema
        Me.m_Clamp = Clamp
        Me.m_Reference = Reference
        Me.m_Schemas = Schema.ListSchemas()
        Me.m_SchemaGUID = New Guid(SchemaGuid)

        '-- If there is no schema there can be no data: 
        If Me.m_Schemas.Count <> 0 Then
            Me.m_ClampSchema = Schema.Lookup(Me.m_SchemaGUID)

            If Not m_ClampSchema Is Nothing Then
                Me.m_SchemaExist = True

                ' With no clamp the probe is skipped, leaving AsData and AsError False.
                If Not Clamp Is Nothing Then
                    ' Maps the probe result onto the two flags: None means readable data;
                    ' NotEntity or NotData mean nothing stored but nothing wrong; an empty or
                    ' unmatched schema GUID counts as an error.
                    Select Case DatasAviable()
                        Case ClampDataStatus.None
                            Me.m_AsDatas = True
                            Me.m_AsError = False
                        Case ClampDataStatus.NotEntity, ClampDataStatus.NotData
                            Me.m_AsDatas = False
                            Me.m_AsError = False
                        Case ClampDataStatus.SchemaGuidEmpty, ClampDataStatus.SchemaGuidUnmatched
                            Me.m_AsDatas = False
                            Me.m_AsError = True
                    End Select
                End If
            End If
        End If
    End Sub

#Region "Proprietes"
    Public Property Doc() As Document
        Get
            Return Me.m_Doc
        End Get
        Set(ByVal Value As Document)
            Me.m_Doc = Value
        End Set
    End Property
    Public Property VersionSchema() As String
        Get
            Return Me.m_VersionSchema
        End Get
        Set(ByVal value As String)
            Me.m_VersionSchema = value
        End Set
    End Property
    Public Property AddinVersion() As String
        Get
            Return Me.m_AddinVersion
        End Get
        Set(ByVal value As String)
            Me.m_AddinVersion = value
        End Set
    End Property
    Public Property Clamp() As FamilyInstance
        Get
            Return Me.m_Clamp
        End Get
        Set(ByVal Value As FamilyInstance)
            Me.m_Clamp = Value
        End Set
    End Property
    Public Property ElementId() As ElementId
        Get
            Return Me.m_ElementId
        End Get
        Set(ByVal value As ElementId)
            Me.m_ElementId = value
        End Set
    End Property
    Public ReadOnly Property Reference() As Reference
        Get
            Return Me.m_Reference
        End Get
    End Property
    Public ReadOnly Property ReferenceId() As ElementId
        Get
            Return Me.m_ReferenceId
        End Get
    End Property
    Public Property StableRepresentation() As String
        Get
            Return Me.m_StableRepresentation
        End Get
        Set(ByVal value As String)
            Me.m_StableRepresentation = value
        End Set
    End Property
    Public Property DependencyIds() As IList(Of ElementId)
        Get
            Return Me.m_DependencyIds
        End Get
        Set(ByVal value As IList(Of ElementId))
            Me.m_DependencyIds = value
        End Set
    End Property
    Public Property PositionOfElement() As XYZ
        Get
            Return Me.m_PositionOfElement
        End Get
        Set(ByVal Value As XYZ)
            Me.m_PositionOfElement = Value
        End Set
    End Property
    Public Property PositionOfFace() As XYZ
        Get
            Return Me.m_PositionOfFace
        End Get
        Set(ByVal Value As XYZ)
            Me.m_PositionOfFace = Value
        End Set
    End Property
    Public Property LenghtOfStartElement() As Double
        Get
            Return Me.m_LenghtOfStartElement
        End Get
        Set(ByVal Value As Double)
            Me.m_LenghtOfStartElement = Value
        End Set
    End Property
    Public ReadOnly Property ClampSchema() As Schema
        Get
            Return Me.m_ClampSchema
        End Get
    End Property
    Public ReadOnly Property Schemas() As IList(Of Schema)
        Get
            Return Me.m_Schemas
        End Get
    End Property
    Public ReadOnly Property SchemaGUID() As Guid
        Get
            Return Me.m_SchemaGUID
        End Get
    End Property
    ''' <summary>
    ''' True only after a successful probe, or while an erase has not yet removed the entity;
    ''' UpdateDatasExtention relies on it.
    ''' </summary>
    Public ReadOnly Property AsData() As Boolean
        Get
            Return Me.m_AsDatas
        End Get
    End Property
    Public ReadOnly Property SchemaExist() As Boolean
        Get
            Return Me.m_SchemaExist
        End Get
    End Property
    Public Property ErrorMessage() As String
        Get
            Return Me.m_ErrorMessage
        End Get
        Set(ByVal Value As String)
            Me.m_ErrorMessage = Value
        End Set
    End Property
    Public ReadOnly Property AsError() As Boolean
        Get
            Return Me.m_AsError
        End Get
    End Property
    Public ReadOnly Property StatusDataExtention() As ClampDataStatus
        Get
            Return Me.m_DataExtentionStatus
        End Get
    End Property
    Public Property ClampType() As Integer
        Get
            Return Me.m_ClampType
        End Get
        Set(ByVal value As Integer)
            Me.m_ClampType = value
        End Set
    End Property
    Public Property ClampUpdaterOptions() As Integer
        Get
            Return Me.m_ClampUpdaterOptions
        End Get
        Set(ByVal value As Integer)
            Me.m_ClampUpdaterOptions = value
        End Set
    End Property
    Public Property ClampCanBeUpdated() As Boolean
        Get
            Return Me.m_ClampCanBeUpdated
        End Get
        Set(ByVal value As Boolean)
            Me.m_ClampCanBeUpdated = value
        End Set
    End Property

#End Region

#Region "Gestion des Clamps Datas Extention "

    ''' <summary>
    ''' Applies the same checks as DatasAviable, but does not stop at the first one, so ErrorMessage
    ''' and the status end up holding the last check that fired. Only a GUID mismatch, or a flag
    ''' already set earlier, blocks the deletion. Returns False when the schema is not loaded.
    ''' </summary>
    Public Function EraseDatas() As Boolean
        'Delete the data if SchemaGuid matches the guid of the schema passed to GetEntity
        If Me.m_SchemaExist Then
            ' GetEntity returns an entity even when none is stored; an empty one has no Schema,
            ' which the next test detects.
            m_Entity = Me.m_Clamp.GetEntity(Me.m_ClampSchema)

            If m_Entity.Schema Is Nothing Then
                Me.m_DataExtentionStatus = ClampDataStatus.NotEntity
                Me.m_ErrorMessage = "Entité du schéma donné non trouvée."
            End If

            If Me.m_Entity.SchemaGUID = Guid.Empty Then
                Me.m_DataExtentionStatus = ClampDataStatus.SchemaGuidEmpty
                Me.m_ErrorMessage = "Ce collier ne contient aucune data : Guid.Empty... "
            End If

            If m_Entity.SchemaGUID <> Me.m_SchemaGUID Then
                Me.m_DataExtentionStatus = ClampDataStatus.SchemaGuidUnmatched
                Me.m_ErrorMessage = "SchemaID de l'entité trouvée ne correspond pas au SchemaID transmis à GetEntity..."
                Me.m_AsError = True
            End If

            If Not Me.m_AsError Then
                ' WriteAccessGranted depends on the write access level declared by the schema, so
                ' deletion can be refused even for an existing entity.
                If Me.m_ClampSchema.WriteAccessGranted() Then
                    ' DeleteEntity returns True when an entity was removed; AsData then becomes
                    ' False so UpdateDatasExtention no longer writes.
                    EraseDatas = m_Clamp.DeleteEntity(Me.m_ClampSchema)
                    Me.m_AsDatas = Not EraseDatas
                Else
                    Me.m_ErrorMessage = "Vous n'avez pas l'autorisation d'effacer les datas sur cet élément..."
                    Me.m_AsError = True
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Classifies what the clamp holds for the schema: NotData when the schema is not loaded,
    ''' otherwise the first failing test among missing entity, empty GUID and mismatched GUID, or
    ''' None when the entity is usable. It stores the entity for later reads and writes, sets AsData
    ''' only on success and never clears it.
    ''' </summary>
    Private Function DatasAviable() As ClampDataStatus
        DatasAviable = ClampDataStatus.NotData

        If Me.m_SchemaExist Then
            m_Entity = Me.m_Clamp.GetEntity(Me.m_ClampSchema)

            If m_Entity.Schema Is Nothing Then
                Me.m_DataExtentionStatus = ClampDataStatus.NotEntity
                Me.m_ErrorMessage = "Entité du schéma donné non trouvée."
                Return ClampDataStatus.NotEntity
            End If

            If Me.m_Entity.SchemaGUID = Guid.Empty Then
                Me.m_DataExtentionStatus = ClampDataStatus.SchemaGuidEmpty
                Me.m_ErrorMessage = "Ce collier ne contient aucune data : Guid.Empty... "
                Return ClampDataStatus.SchemaGuidEmpty
            End If

            If m_Entity.SchemaGUID <> Me.m_SchemaGUID Then
                Me.m_DataExtentionStatus = ClampDataStatus.SchemaGuidUnmatched
                Me.m_ErrorMessage = "SchemaID de l'entité trouvée ne correspond pas au SchemaID transmis à GetEntity..."
                Me.m_AsError = True
                Return ClampDataStatus.SchemaGuidUnmatched
            End If

            Me.m_AsDatas = True
            Return ClampDataStatus.None
        End If
    End Function
    Public Function GetDatasExtention() As Boolean
        ' Returns False silently when no usable entity is present; ErrorMessage is only prepared
        ' once reading starts.
        If DatasAviable() = ClampDataStatus.None Then
            With m_Entity
                ' The message prefix is set before reading, so ErrorMessage is non-empty even
                ' after success; AsError is the flag to test.
                Me.m_ErrorMessage = "Une erreur c'est produite lors de la lecteure des datas du collier" & ControlChars.CrLf & ControlChars.CrLf
                Try
                    Me.m_ElementId = .Get(Of ElementId)(Me.m_ClampSchema.GetField("PipeId"))
                    Me.m_StableRepresentation = .Get(Of String)(Me.m_ClampSchema.GetField("StableRepresentation"))
                    Me.m_ReferenceId = .Get(Of ElementId)(Me.m_ClampSchema.GetField("ReferenceId"))
                    Me.m_DependencyIds = .Get(Of IList(Of ElementId))(Me.m_ClampSchema.GetField("DependencyIds"))
                    ' Reading with UnitTypeId.Centimeters converts from Revit internal units, so
                    ' for example a stored internal length of 1 foot comes back as 30.48.
                    Me.m_PositionOfElement = .Get(Of XYZ)(Me.m_ClampSchema.GetField("PositionOfPipe"), UnitTypeId.Centimeters)
                    Me.m_PositionOfFace = .Get(Of XYZ)(Me.m_ClampSchema.GetField("PositionOfFace"), UnitTypeId.Centimeters)
                    Me.m_LenghtOfStartElement = .Get(Of Double)(Me.m_ClampSchema.GetField("LenghtOfStartPipe"), UnitTypeId.Centimeters)

                    ' The three extra fields are read only when the stored schema version in this
                    ' object is "2.0"; otherwise the properties keep their current values.
                    If Me.m_VersionSchema = "2.0" Then
                        Me.ClampType = .Get(Of Integer)(ClampSchema.GetField("Type"))
                        Me.ClampUpdaterOptions = .Get(Of Integer)(ClampSchema.GetField("UpdaterOptions"))
                        Me.ClampCanBeUpdated = .Get(Of Boolean)(ClampSchema.GetField("CanBeUpdated"))
                    End If

                    ' Any exception lands in one of the handlers, which append its message and let
                    ' the function return its default False.
                    Return True
                Catch ex As ArgumentNullException
                    Me.m_AsError = True
                    Me.m_ErrorMessage &= ex.Message
                Catch ex As ArgumentException
                    Me.m_AsError = True
                    Me.m_ErrorMessage &= ex.Message
                Catch ex As InvalidOperationException
                    Me.m_AsError = True
                    Me.m_ErrorMessage &= ex.Message
                Catch ex As Exception
                    Me.m_AsError = True
                    Me.m_ErrorMessage &= ex.Message
                End Try
            End With
        End If
    End Function
    ''' <summary>
    ''' If the clamp already holds data, the stored values are first read into the properties,
    ''' replacing what the caller set, and then written back with the current add-in and schema
    ''' versions. Otherwise a fresh entity is created and filled from the properties. Returns False
    ''' when the schema is not loaded.
    ''' </summary>
    Public Function SetDatasExtention() As Boolean
        '-- Appel-la ds la Transaction principale de chaque TraitementClamp()
        If Me.SchemaExist Then
            '-- Test de la présence de datas
            If DatasAviable() = ClampDataStatus.None Then GetDatasExtention() Else m_Entity = New Entity(Me.ClampSchema)

            Return Me.WriteDatasExtention()
        End If
    End Function
    ''' <summary>
    ''' Rewrites the entity found earlier, typically after the caller changed properties; does
    ''' nothing and returns False when no data was detected.
    ''' </summary>
    Public Function UpdateDatasExtention() As Boolean
        If Me.m_AsDatas Then Return WriteDatasExtention()
    End Function
    ''' <summary>
    ''' Requires m_Entity to have been set by a probe, a read or SetDatasExtention. It writes every
    ''' field, including the three version "2.0" fields, whatever VersionSchema says. ReferenceId is
    ''' read elsewhere but not written here.
    ''' </summary>
    Public Function WriteDatasExtention() As Boolean
        Me.m_ErrorMessage = "Une erreur c'est produite lors de l'écriture des datas du collier" & ControlChars.CrLf & ControlChars.CrLf

        Try
            With Me.m_Entity
                .Set(Of String)(Me.ClampSchema.GetField("VersionAddIn"), Me.m_AddinVersion)
                .Set(Of String)(Me.ClampSchema.GetField("VersionSchema"), Me.m_VersionSchema)
                .Set(Of ElementId)(Me.ClampSchema.GetField("PipeId"), Me.m_ElementId)
                .Set(Of String)(Me.ClampSchema.GetField("StableRepresentation"), Me.m_StableRepresentation)
                .Set(Of IList(Of ElementId))(Me.ClampSchema.GetField("DependencyIds"), Me.m_DependencyIds)
                ' Values are taken as centimetres and converted to internal units on storage, the
                ' inverse of the conversion in GetDatasExtention.
                .Set(Of XYZ)(Me.ClampSchema.GetField("PositionOfPipe"), Me.m_PositionOfElement, UnitTypeId.Centimeters)
                .Set(Of XYZ)(Me.ClampSchema.GetField("PositionOfFace"), Me.m_PositionOfFace, UnitTypeId.Centimeters)
                .Set(Of Double)(Me.ClampSchema.GetField("LenghtOfStartPipe"), Me.m_LenghtOfStartElement, UnitTypeId.Centimeters)

                .Set(Of Integer)(Me.ClampSchema.GetField("Type"), ClampType)
                .Set(Of Integer)(Me.ClampSchema.GetField("UpdaterOptions"), ClampUpdaterOptions)
                .Set(Of Boolean)(Me.ClampSchema.GetField("CanBeUpdated"), ClampCanBeUpdated)
            End With

            ' The entity is a value filled in memory; nothing reaches the element until SetEntity
            ' attaches it, replacing any entity of the same schema.
            m_Clamp.SetEntity(m_Entity)

            Return True
        Catch ex As ArgumentNullException
            Me.m_AsError = True
            Me.m_ErrorMessage &= ex.Message
        Catch ex As ArgumentException
            Me.m_AsError = True
            Me.m_ErrorMessage &= ex.Message
        Catch ex As InvalidOperationException
            Me.m_AsError = True
            Me.m_ErrorMessage &= ex.Message
        Catch ex As Exception
            Me.m_AsError = True
            Me.m_ErrorMessage &= ex.Message
        End Try
    End Function
#End Region

End Class
