' Keeps a record of pipe data in Revit extensible storage, attached to a Pipe element under a
' schema that is found by GUID. The constructors take a snapshot of the registered schemas and
' look up the one for the GUID. Given a pipe, they also capture its curve geometry and classify
' any stored entity through DatasAviable, which sets the AsData and AsError flags.
' GetDatasExtention copies stored fields into this object, WriteDatasExtention copies the object's
' fields back and attaches the entity to the pipe, and SetDatasExtention and UpdateDatasExtention
' decide when that write happens. Failures are reported through ErrorMessage, AsError and
' ErrorDataExtention instead of being thrown, and Option Compare Text makes the = test on
' VersionSchema a text comparison.
Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports System.Collections.Generic

Imports Gravity.API.Common

''' <summary>
''' One instance holds the state for one pipe; its flags are first computed in the constructor and
''' updated by each later DatasAviable call.
''' </summary>
Public Class CsDataPipesUtils
    Private m_Doc As Document
    Private m_AddinVersion As String
    Private m_VersionSchema As String
    Private m_Pipe As Pipe
    Private m_PipeId As ElementId
    Private m_DependencyIds As IList(Of ElementId)
    Private m_ClampIds As IList(Of ElementId)
    ''' <summary>
    ''' Assigned only in a constructor and left Nothing when no schemas are registered or none
    ''' matches the GUID; every read and write goes through it.
    ''' </summary>
    Private ReadOnly m_PipeSchema As Schema
    ''' <summary>
    ''' Snapshot of the schemas in memory at construction; only its count is used, to skip the
    ''' lookup when it is empty.
    ''' </summary>
    Private ReadOnly m_Schemas As IList(Of Schema)
    Private ReadOnly m_SchemaGUID As Guid
    Private m_PipeType As Integer
    Private m_PipeUpdaterOptions As Integer
    Private m_PipeCanBeUpdated As Boolean
    Private m_PipeLength As Double
    Private m_PipeStartPoint As XYZ
    Private m_PipeEndPoint As XYZ
    ''' <summary>
    ''' True once a stored entity matching the GUID has been found; UpdateDatasExtention writes only
    ''' when it is set.
    ''' </summary>
    Private m_AsDatas As Boolean
    Private m_SchemaExist As Boolean
    ''' <summary>
    ''' Either the entity read from the pipe by DatasAviable or a new one built by
    ''' SetDatasExtention; WriteDatasExtention fills it and attaches it to the pipe.
    ''' </summary>
    Private m_Entity As Entity
    Private m_ErrorMessage As String
    ''' <summary>
    ''' Set for an empty or mismatched schema GUID and for any exception while reading or writing;
    ''' after construction nothing resets it to False.
    ''' </summary>
    Private m_AsError As Boolean
    ''' <summary>
    ''' Error code from the last failed DatasAviable check; a successful check leaves it unchanged.
    ''' </summary>
    Private m_DataExtentionError As CsDataError.DataExtentionError

    ''' <summary>
    ''' Builds an instance with no pipe, so only the schema lookup runs; New Guid throws for a
    ''' string that is not a GUID.
    ''' </summary>
    Sub New(doc As Document, AddinVersion As String, VersionSchema As String, SchemaGuid As String)
        Me.m_Doc = doc
        Me.m_AddinVersion = AddinVersion
        Me.m_VersionSchema = VersionSchema
        Me.m_Schemas = ExtensibleStorage.Schema.ListSchemas
        Me.m_SchemaGUID = New Guid(SchemaGuid)
        Me.m_ClampIds = New List(Of ElementId)
        Me.m_DependencyIds = New List(Of ElementId)
        ' Defaults used until a version 2.0 record is read: type 0, options 0, updates allowed.
        Me.PipeType = 0
        Me.PipeUpdaterOptions = 0
        Me.PipeCanBeUpdated = True

        ' With no schemas registered the lookup is skipped and SchemaExist stays False.
        If Me.m_Schemas.Count = 0 Then Exit Sub

        Me.m_PipeSchema = ExtensibleStorage.Schema.Lookup(Me.m_SchemaGUID)

        If Me.m_PipeSchema Is Nothing Then Exit Sub
        Me.m_SchemaExist = True
    End Sub

    ''' <summary>
    ''' Builds an instance bound to one pipe and classifies its stored data at once, so AsData and
    ''' AsError are meaningful right after construction.
    ''' </summary>
    Sub New(doc As Document, AddinVersion As String, VersionSchema As String, SchemaGuid As String, ePipe As Pipe)
        Me.m_Doc = doc
        Me.m_AddinVersion = AddinVersion
        Me.m_VersionSchema = VersionSchema
        Me.m_Pipe = ePipe
        Me.m_PipeId = ePipe.Id
        Me.m_Schemas = ExtensibleStorage.Schema.ListSchemas
        Me.m_SchemaGUID = New Guid(SchemaGuid)
        Me.m_ClampIds = New List(Of ElementId)
        Me.m_DependencyIds = New List(Of ElementId)
        Me.PipeType = 0
        Me.PipeUpdaterOptions = 0
        Me.PipeCanBeUpdated = True

        If Me.m_Pipe IsNot Nothing Then
            ' Start and end are curve endpoints 0 and 1 in Revit internal units; a pipe drawn from
            ' (0,0,0) to (10,0,0) gives start (0,0,0), end (10,0,0) and length 10.
            Dim oCurve As Curve = ePipe.GetCurve

            Me.m_PipeStartPoint = oCurve.GetEndPoint(0)
            Me.m_PipeEndPoint = oCurve.GetEndPoint(1)
            Me.m_PipeLength = oCurve.Length
        End If

        If Me.m_Schemas.Count = 0 Then Exit Sub

        Me.m_PipeSchema = ExtensibleStorage.Schema.Lookup(Me.m_SchemaGUID)

        If Me.m_PipeSchema Is Nothing Then Exit Sub
        Me.m_SchemaExist = True

        If ePipe Is Nothing Then Exit Sub

        ' Each status sets a pair of flags: a found entity means data and no error, a missing
        ' entity or missing data means neither, and an empty or foreign schema GUID means an error
        ' with no data.
        Select Case Me.DatasAviable

            Case PipeDataStatus.None
                Me.m_AsDatas = True
                Me.m_AsError = False

            Case PipeDataStatus.NotEntity
                Me.m_AsDatas = False
                Me.m_AsError = False

            Case PipeDataStatus.NotData
                Me.m_AsDatas = False
                Me.m_AsError = False

            Case PipeDataStatus.SchemaGuidEmpty
                Me.m_AsDatas = False
                Me.m_AsError = True

            Case PipeDataStatus.SchemaGuidUnmatched
                Me.m_AsDatas = False
                Me.m_AsError = True

        End Select

    End Sub

    Public Property Doc As Document
        Get
            Return Me.m_Doc
        End Get
        Set(value As Document)
            Me.m_Doc = value
        End Set
    End Property

    Public Property VersionSchema As String
        Get
            Return Me.m_VersionSchema
        End Get
        Set(value As String)
            Me.m_VersionSchema = value
        End Set
    End Property

    Public Property AddinVersion As String
        Get
            Return Me.m_AddinVersion
        End Get
        Set(value As String)
            Me.m_AddinVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Setting Pipe does not refresh PipeId, the geometry or the data flags; those come only from
    ''' the constructor or from storage.
    ''' </summary>
    Public Property Pipe As Pipe
        Get
            Return Me.m_Pipe
        End Get
        Set(value As Pipe)
            Me.m_Pipe = value
        End Set
    End Property

    Public Property PipeId As ElementId
        Get
            Return Me.m_PipeId
        End Get
        Set(value As ElementId)
            Me.m_PipeId = value
        End Set
    End Property

    Public ReadOnly Property PipeSchema As Schema
        Get
            Return Me.m_PipeSchema
        End Get
    End Property

    Public ReadOnly Property Schemas As IList(Of Schema)
        Get
            Return Me.m_Schemas
        End Get
    End Property

    Public ReadOnly Property SchemaGUID As Guid
        Get
            Return Me.m_SchemaGUID
        End Get
    End Property

    Public ReadOnly Property AsData As Boolean
        Get
            Return Me.m_AsDatas
        End Get
    End Property

    Public ReadOnly Property SchemaExist As Boolean
        Get
            Return Me.m_SchemaExist
        End Get
    End Property

    Public Property ErrorMessage As String
        Get
            Return Me.m_ErrorMessage
        End Get
        Set(value As String)
            Me.m_ErrorMessage = value
        End Set
    End Property

    ''' <summary>
    ''' The list reference is kept as given and written as is by WriteDatasExtention;
    ''' GetDatasExtention replaces it with the stored list.
    ''' </summary>
    Public Property DependencyIds As IList(Of ElementId)
        Get
            Return Me.m_DependencyIds
        End Get
        Set(value As IList(Of ElementId))
            Me.m_DependencyIds = value
        End Set
    End Property

    Public Property ClampIds As IList(Of ElementId)
        Get
            Return Me.m_ClampIds
        End Get
        Set(value As IList(Of ElementId))
            Me.m_ClampIds = value
        End Set
    End Property

    Public ReadOnly Property AsError As Boolean
        Get
            Return Me.m_AsError
        End Get
    End Property

    Public ReadOnly Property ErrorDataExtention As CsDataError.DataExtentionError
        Get
            Return Me.m_DataExtentionError
        End Get
    End Property

    Public Property PipeLength As Double
        Get
            Return Me.m_PipeLength
        End Get
        Set(value As Double)
            Me.m_PipeLength = value
        End Set
    End Property

    Public Property PipeStartPoint As XYZ
        Get
            Return Me.m_PipeStartPoint
        End Get
        Set(value As XYZ)
            Me.m_PipeStartPoint = value
        End Set
    End Property

    Public Property PipeEndPoint As XYZ
        Get
            Return Me.m_PipeEndPoint
        End Get
        Set(value As XYZ)
            Me.m_PipeEndPoint = value
        End Set
    End Property

    Public Property PipeType As Integer
        Get
            Return Me.m_PipeType
        End Get
        Set(value As Integer)
            Me.m_PipeType = value
        End Set
    End Property

    Public Property PipeUpdaterOptions As Integer
        Get
            Return Me.m_PipeUpdaterOptions
        End Get
        Set(value As Integer)
            Me.m_PipeUpdaterOptions = value
        End Set
    End Property

    Public Property PipeCanBeUpdated As Boolean
        Get
            Return Me.m_PipeCanBeUpdated
        End Get
        Set(value As Boolean)
            Me.m_PipeCanBeUpdated = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the stored entity for the pipe and returns the status. It also sets m_Entity and, on
    ''' failure, the error code and message. None is returned only when a matching entity is found;
    ''' NotData when the schema is missing or no pipe is set.
    ''' </summary>
    Private Function DatasAviable() As PipeDataStatus
        Dim status As PipeDataStatus = PipeDataStatus.NotData

        If Me.m_SchemaExist = True AndAlso Me.m_Pipe IsNot Nothing Then
            ' The first test below treats an entity without a Schema as no stored record.
            Me.m_Entity = Me.m_Pipe.GetEntity(Me.m_PipeSchema)

            ' The tests run in order, so an entity with an empty GUID is reported as
            ' SchemaGuidEmpty even though it also differs from the requested GUID.
            If Me.m_Entity.Schema Is Nothing Then
                Me.m_DataExtentionError = CsDataError.DataExtentionError.NotEntity
                Me.m_ErrorMessage = "Entité du schéma donné non trouvée."
                status = PipeDataStatus.NotEntity
                Return status

            ElseIf Me.m_Entity.SchemaGUID = Guid.Empty Then
                Me.m_DataExtentionError = CsDataError.DataExtentionError.SchemaGuidEmpty
                Me.m_ErrorMessage = "Ce Tuyau ne contient aucune data : Guid.Empty... "
                status = PipeDataStatus.SchemaGuidEmpty
                Return status

            ElseIf Not (Me.m_Entity.SchemaGUID = Me.m_SchemaGUID) Then
                Me.m_DataExtentionError = CsDataError.DataExtentionError.SchemaGuidUnmatched
                Me.m_ErrorMessage = "SchemaID de l'entité trouvée ne correspond pas au SchemaID transmis à GetEntity..."
                Me.m_AsError = True
                status = PipeDataStatus.SchemaGuidUnmatched
                Return status
            End If

            ' Reached only when the entity's GUID equals the requested one; this function sets
            ' m_AsDatas but never clears it.
            Me.m_AsDatas = True
            status = PipeDataStatus.None

        End If
        Return status
    End Function

    ''' <summary>
    ''' Returns True only when a matching entity exists and every field read succeeds. Fields are
    ''' copied into the object as they are read, so a failure part-way leaves the earlier fields
    ''' already updated.
    ''' </summary>
    Public Function GetDatasExtention() As Boolean
        If Me.DatasAviable = PipeDataStatus.None Then
            ' The prefix is set before reading so a caught exception message is appended to it; on
            ' success the prefix stays in ErrorMessage.
            Me.m_ErrorMessage = "Une erreur c'est produite lors de la lecture des datas de la canalisation" + vbNewLine + vbNewLine
            Try
                With Me.m_Entity

                    'version 1.0
                    Me.m_PipeId = .Get(Of ElementId)(Me.m_PipeSchema.GetField("PipeId"))
                    Me.m_DependencyIds = .Get(Of IList(Of ElementId))(Me.m_PipeSchema.GetField("DependencyIds"))
                    Me.m_ClampIds = .Get(Of IList(Of ElementId))(Me.m_PipeSchema.GetField("ClampIds"))

                    'version 2.0
                    If Me.m_VersionSchema = "2.0" Then
                        ' Get here and Set in WriteDatasExtention both name centimetres, so a
                        ' value written and read back by this class comes back unchanged.
                        Me.m_PipeStartPoint = .Get(Of XYZ)(Me.m_PipeSchema.GetField("StartPoint"), UnitTypeId.Centimeters)
                        Me.m_PipeEndPoint = .Get(Of XYZ)(Me.m_PipeSchema.GetField("EndPoint"), UnitTypeId.Centimeters)
                        Me.m_PipeLength = .Get(Of Double)(Me.m_PipeSchema.GetField("Length"), UnitTypeId.Centimeters)

                        Me.PipeType = .Get(Of Integer)(Me.m_PipeSchema.GetField("Type"))
                        Me.PipeUpdaterOptions = .Get(Of Integer)(Me.m_PipeSchema.GetField("UpdaterOptions"))
                        Me.PipeCanBeUpdated = .Get(Of Boolean)(Me.m_PipeSchema.GetField("CanBeUpdated"))

                    End If

                End With

                Return True

            Catch why As ArgumentNullException
                Me.m_AsError = True
                Me.m_ErrorMessage += why.Message

            Catch why As ArgumentException
                Me.m_AsError = True
                Me.m_ErrorMessage += why.Message

            Catch why As InvalidOperationException
                Me.m_AsError = True
                Me.m_ErrorMessage += why.Message

            Catch why As Exception
                Me.m_AsError = True
                Me.m_ErrorMessage += why.Message
            End Try
        End If

        Return False
    End Function

    ''' <summary>
    ''' Requires SchemaExist. When a matching entity is already stored, it is read first, so stored
    ''' PipeId, lists and, for 2.0, geometry and options overwrite any values set on this object
    ''' before the write. Otherwise a fresh entity of the schema is filled from the object's current
    ''' values.
    ''' </summary>
    Public Function SetDatasExtention() As Boolean
        If Me.m_SchemaExist = True Then
            If Me.DatasAviable = PipeDataStatus.None Then
                ' The read's result is ignored; the write follows either way.
                Me.GetDatasExtention()
            Else
                Me.m_Entity = New Entity(PipeSchema)
            End If

            Return Me.WriteDatasExtention
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes the object's current values without re-reading them, and only when a matching entity
    ''' was found earlier, so m_Entity is the one taken from the pipe.
    ''' </summary>
    Public Function UpdateDatasExtention() As Boolean
        If Me.m_AsDatas = True Then
            Return Me.WriteDatasExtention
        End If
        Return False
    End Function

    ''' <summary>
    ''' Writes all eleven named fields, including the version 2.0 ones whatever VersionSchema says,
    ''' so the schema must define each of them; m_Entity and m_Pipe must both be set.
    ''' </summary>
    Public Function WriteDatasExtention() As Boolean
        Try
            Me.ErrorMessage = "Une erreur c'est produite lors de l'écriture des datas de la canalisation" + vbNewLine + vbNewLine

            With Me.m_Entity

                'version 1.0
                .Set(Of String)(PipeSchema.GetField("VersionAddIn"), Me.m_AddinVersion)
                .Set(Of String)(PipeSchema.GetField("VersionSchema"), Me.m_VersionSchema)
                .Set(Of ElementId)(PipeSchema.GetField("PipeId"), Me.m_PipeId)

                .Set(Of IList(Of ElementId))(PipeSchema.GetField("DependencyIds"), Me.m_DependencyIds)
                .Set(Of IList(Of ElementId))(PipeSchema.GetField("ClampIds"), Me.m_ClampIds)

                'version 2.0
                .Set(Of Integer)(PipeSchema.GetField("Type"), Me.PipeType)
                .Set(Of Integer)(PipeSchema.GetField("UpdaterOptions"), Me.PipeUpdaterOptions)
                .Set(Of Boolean)(PipeSchema.GetField("CanBeUpdated"), Me.PipeCanBeUpdated)

                .Set(Of XYZ)(PipeSchema.GetField("StartPoint"), Me.m_PipeStartPoint, UnitTypeId.Centimeters)
                .Set(Of XYZ)(PipeSchema.GetField("EndPoint"), Me.m_PipeEndPoint, UnitTypeId.Centimeters)
                .Set(Of Double)(PipeSchema.GetField("Length"), Me.m_PipeLength, UnitTypeId.Centimeters)

                ' Attaching the entity modifies the pipe element, so this needs an open Revit
                ' transaction; because it is the last step, an exception in any Set above stops
                ' the method before anything is attached to the pipe.
                Me.m_Pipe.SetEntity(Me.m_Entity)

                Return True
            End With

        Catch why As ArgumentNullException
            Me.m_AsError = True
            Me.m_ErrorMessage += why.Message

        Catch why As ArgumentException
            Me.m_AsError = True
            Me.m_ErrorMessage += why.Message

        Catch why As InvalidOperationException
            Me.m_AsError = True
            Me.m_ErrorMessage += why.Message

        Catch why As Exception
            Me.m_AsError = True
            Me.m_ErrorMessage += why.Message
        End Try

        ' False means an exception message was appended to ErrorMessage and AsError is set.
        Return False
    End Function

End Class
