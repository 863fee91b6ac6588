' Reads and writes one extensible-storage Entity on a Revit duct, under the schema whose GUID
' string is passed in. Both constructors look that schema up. The duct constructor also captures
' the duct curve's end points and length, and classifies any existing entity into the AsData and
' AsError flags. DatasAviable is the shared gate: it loads m_Entity, which GetDatasExtention reads
' from and WriteDatasExtention fills before attaching it with SetEntity. SetDatasExtention and
' UpdateDatasExtention are the public write paths, and because SetEntity changes the document, the
' caller must have a transaction open. Option Compare Text makes the string comparisons in this
' file case-insensitive.
Option Compare Text
#Region "Imports"
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage
Imports Autodesk.Revit.DB.Mechanical
Imports Gravity.API.Common
Imports Gravity.API.UI.Common
#End Region

Public Class CsDataDuctsUtils

#Region "Constructors"
    ''' <summary>
    ''' The constructor without a duct only resolves the schema. AsData stays False, and
    ''' DatasAviable returns NotData until a Duct is assigned. New Guid throws if SchemaGuid is not
    ''' a valid GUID string.
    ''' </summary>
    Public Sub New(ByVal doc As Document, ByVal AddinVersion As String, ByVal VersionSchema As String, ByVal SchemaGuid As String)
        Me.m_Doc = doc
        m_AddinVersion = AddinVersion
        m_VersionSchema = VersionSchema

        m_Schemas = Schema.ListSchemas

        m_SchemaGUID = New Guid(SchemaGuid)
        ClampIds = New List(Of ElementId)

        DependencyIds = New List(Of ElementId)
        ' Valeurs des champs par défaut
        DuctType = 0
        DuctUpdaterOptions = 0
        DuctCanBeUpdated = True

        ' With no schema in memory, m_DuctSchema stays Nothing and SchemaExist stays False. In
        ' that state SetDatasExtention writes nothing.
        If m_Schemas.Count = 0 Then
            Exit Sub
        Else
            m_DuctSchema = Schema.Lookup(m_SchemaGUID)
            If m_DuctSchema IsNot Nothing Then
                m_SchemaExist = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' The duct constructor additionally records the duct's geometry and, when the schema exists,
    ''' checks what entity the duct already carries.
    ''' </summary>
    Public Sub New(ByVal doc As Document, ByVal AddinVersion As String, ByVal VersionSchema As String, ByVal SchemaGuid As String, ByVal eDuct As Duct)
        m_Doc = doc
        m_AddinVersion = AddinVersion
        m_VersionSchema = VersionSchema

        m_Duct = eDuct
        m_DuctId = eDuct.Id
        m_Schemas = Schema.ListSchemas
        m_SchemaGUID = New Guid(SchemaGuid)
        ClampIds = New List(Of ElementId)
        DependencyIds = New List(Of ElementId)

        ' Valeurs des champs par défaut
        DuctType = 0
        DuctUpdaterOptions = 0
        DuctCanBeUpdated = True

        If m_Duct IsNot Nothing Then
            Dim Pts As New List(Of XYZ)({XYZ.Zero, XYZ.Zero})
            Dim CtrL = eDuct.GetCurve

            ' Endpoints and length come from the duct's location curve in Revit internal units.
            ' They are stored with UnitTypeId.Centimeters in the Set calls of WriteDatasExtention.
            DuctStartPoint = CtrL.GetEndPoint(0)
            DuctEndPoint = CtrL.GetEndPoint(1)

            DuctLength = CtrL.Length
        End If
        If m_Schemas.Count = 0 Then
            Exit Sub
        Else
            m_DuctSchema = Schema.Lookup(m_SchemaGUID)

            If m_DuctSchema IsNot Nothing Then
                m_SchemaExist = True
                If eDuct IsNot Nothing Then
                    ' The status is mapped to the flags. None sets AsData. NotData and NotEntity
                    ' mean the duct has no data yet, which is not an error. SchemaGuidEmpty and
                    ' SchemaGuidUnmatched set AsError, and ErrorMessage holds the reason.
                    Select Case DatasAviable()
                        Case DuctDataStatus.None
                            m_AsDatas = True
                            m_AsError = False
                        Case DuctDataStatus.NotData, DuctDataStatus.NotEntity
                            m_AsDatas = False
                            m_AsError = False
                        Case DuctDataStatus.SchemaGuidEmpty, DuctDataStatus.SchemaGuidUnmatched
                            m_AsDatas = False
                            m_AsError = True
                    End Select
                End If
            End If
        End If
    End Sub
#End Region

#Region "Fields"
    Private m_Doc As Document
    Private m_AddinVersion As String
    Private m_VersionSchema As String
    Private m_Duct As Duct
    Private m_DuctId As ElementId

    Private m_DependencyIds As IList(Of ElementId)
    Private m_ClampIds As IList(Of ElementId)
    ''' <summary>
    ''' The ReadOnly schema fields are set only in the constructors. Assigning Doc or Duct later
    ''' does not re-resolve the schema.
    ''' </summary>
    Private ReadOnly m_DuctSchema As Schema
    Private ReadOnly m_Schemas As IList(Of Schema)
    Private ReadOnly m_SchemaGUID As Guid

    Private m_DuctType As Integer
    Private m_DuctUpdaterOptions As Integer
    Private m_DuctCanBeUpdated As Boolean
    Private m_DuctLength As Double
    Private m_DuctStartPoint As XYZ
    Private m_DuctEndPoint As XYZ


    ' AsDatas is flag for check If this Duct is already datas...
    Private m_AsDatas As Boolean
    ''' <summary>
    ''' True only when the session has at least one schema and Lookup found this GUID among them.
    ''' </summary>
    Private m_SchemaExist As Boolean
    ''' <summary>
    ''' Loaded by DatasAviable or created by SetDatasExtention. GetDatasExtention and
    ''' WriteDatasExtention both operate on whatever instance is stored here.
    ''' </summary>
    Private m_Entity As Entity
    Private m_ErrorMessage As String
    Private m_AsError As Boolean
    ''' <summary>
    ''' Set only in DatasAviable, and only on the two failure paths that report a DataExtentionError
    ''' value.
    ''' </summary>
    Private m_DataExtentionError As CsDataError.DataExtentionError

#End Region

#Region "Properties"

    Public Property Doc As Autodesk.Revit.DB.Document
        Get
            Return m_Doc
        End Get
        Set(ByVal value As Autodesk.Revit.DB.Document)
            m_Doc = value
        End Set
    End Property
    Public Property VersionSchema() As String
        Get
            Return m_VersionSchema
        End Get
        Set(ByVal value As String)
            m_VersionSchema = value
        End Set
    End Property
    Public Property AddinVersion() As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal value As String)
            m_AddinVersion = value
        End Set
    End Property
    Public Property Duct() As Duct
        Get
            Return m_Duct
        End Get
        Set(ByVal value As Duct)
            m_Duct = value
        End Set
    End Property
    Public Property DuctId() As ElementId
        Get
            Return m_DuctId
        End Get
        Set(ByVal value As ElementId)
            m_DuctId = value
        End Set
    End Property
    Public ReadOnly Property DuctSchema() As Schema
        Get
            Return m_DuctSchema
        End Get
    End Property
    Public ReadOnly Property Schemas As IList(Of Schema)
        Get
            Return m_Schemas
        End Get
    End Property
    Public ReadOnly Property SchemaGUID() As Guid
        Get
            Return m_SchemaGUID
        End Get
    End Property

    ''' <summary>
    ''' AsData is flag... 
    ''' la gaine a déjà un schema 
    ''' et contient des datas...
    ''' </summary>
    Public ReadOnly Property AsData() As Boolean
        Get
            Return m_AsDatas
        End Get
    End Property
    Public ReadOnly Property SchemaExist() As Boolean
        Get
            Return m_SchemaExist
        End Get
    End Property
    Public Property ErrorMessage() As String
        Get
            Return m_ErrorMessage
        End Get
        Set(ByVal value As String)
            m_ErrorMessage = value
        End Set
    End Property
    Public Property DependencyIds As IList(Of ElementId)
        Get
            Return m_DependencyIds
        End Get
        Set(value As IList(Of ElementId))
            m_DependencyIds = value
        End Set
    End Property
    Public Property ClampIds As IList(Of ElementId)
        Get
            Return m_ClampIds
        End Get
        Set(value As IList(Of ElementId))
            m_ClampIds = value
        End Set
    End Property
    Public ReadOnly Property AsError() As Boolean
        Get
            Return m_AsError
        End Get
    End Property
    Public ReadOnly Property ErrorDataExtention() As CsDataError.DataExtentionError
        Get
            Return m_DataExtentionError
        End Get
    End Property
    Public Property DuctLength As Double
        Get
            Return m_DuctLength
        End Get
        Set(value As Double)
            m_DuctLength = value
        End Set
    End Property
    Public Property DuctStartPoint As XYZ
        Get
            Return m_DuctStartPoint
        End Get
        Set(value As XYZ)
            m_DuctStartPoint = value
        End Set
    End Property
    Public Property DuctEndPoint As XYZ
        Get
            Return m_DuctEndPoint
        End Get
        Set(value As XYZ)
            m_DuctEndPoint = value
        End Set
    End Property
    Public Property DuctType As Integer
        Get
            Return m_DuctType
        End Get
        Set(value As Integer)
            m_DuctType = value
        End Set
    End Property
    Public Property DuctUpdaterOptions As Integer
        Get
            Return m_DuctUpdaterOptions
        End Get
        Set(value As Integer)
            m_DuctUpdaterOptions = value
        End Set
    End Property
    Public Property DuctCanBeUpdated As Boolean
        Get
            Return m_DuctCanBeUpdated
        End Get
        Set(value As Boolean)
            m_DuctCanBeUpdated = value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Also sets m_Entity, which the read and write methods use afterwards. NotData is returned
    ''' when there is no schema or no duct.
    ''' </summary>
    Private Function DatasAviable() As DuctDataStatus
        ' Ici on verifie si les informations sur l'entiet va etre lu ou écrite.
        Dim result As DuctDataStatus = DuctDataStatus.NotData

        ' Without a schema or a duct, the function returns NotData and leaves m_Entity as it was.
        If m_SchemaExist AndAlso m_Duct IsNot Nothing Then

            m_Entity = m_Duct.GetEntity(m_DuctSchema)

            ' The entity returned by GetEntity has no Schema, so the duct holds no entity for this
            ' schema.
            If m_Entity.Schema Is Nothing Then
                m_DataExtentionError = CsDataError.DataExtentionError.NotEntity

                m_ErrorMessage = "Entité du schéma donné non trouvée."
                result = DuctDataStatus.NotEntity
                Return result
            ElseIf m_Entity.SchemaGUID = Guid.Empty Then
                m_DataExtentionError = CsDataError.DataExtentionError.SchemaGuidEmpty

                m_ErrorMessage = "Cette gaine ne contient aucune data : Guid.Empty... "
                result = DuctDataStatus.SchemaGuidEmpty
                Return result
            ElseIf m_Entity.SchemaGUID <> m_SchemaGUID Then
                m_DataExtentionError = CsDataError.DataExtentionError.SchemaGuidUnmatched

                m_ErrorMessage = "SchemaID de l'entité trouvée ne correspond pas au SchemaID transmis à GetEntity..."
                m_AsError = True
                result = DuctDataStatus.SchemaGuidUnmatched
                Return result
            Else
                ' AsData is set as a side effect. Any call that reaches this branch, including the
                ' checks inside Get and Set, marks the object as holding data.
                m_AsDatas = True
                result = DuctDataStatus.None
                Return result
            End If
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns True only when DatasAviable reports None and every field read succeeds. Otherwise it
    ''' returns False, which is the Boolean default when the end of the function is reached, and
    ''' Nothing converted to Boolean is also False.
    ''' </summary>
    Public Function GetDatasExtention() As Boolean
        If DatasAviable() = DuctDataStatus.None Then
            ' Tout a l'air correct dans le stockage de donnéesUsing...
            m_ErrorMessage =
                "Une erreur c'est produite lors de la lecture des datas de la gaine" & ControlChars.CrLf & ControlChars.CrLf
            ' The prefix is written before the reads so that each catch appends the exception text
            ' to it. After a successful read, ErrorMessage still holds this prefix.
            Try
                With m_Entity
                    m_DuctId = .Get(Of ElementId)(m_DuctSchema.GetField("DuctId"))
                    m_DependencyIds = .Get(Of IList(Of ElementId))(m_DuctSchema.GetField("DependencyIds"))
                    m_ClampIds = .Get(Of IList(Of ElementId))(m_DuctSchema.GetField("ClampIds"))
                    ' Only schema version "2.0" reads back geometry, Type, UpdaterOptions and
                    ' CanBeUpdated. For any other version these keep their constructor values: the
                    ' curve data, 0, 0 and True.
                    If m_VersionSchema = "2.0" Then
                        m_DuctStartPoint = .Get(Of XYZ)(m_DuctSchema.GetField("StartPoint"), UnitTypeId.Centimeters)
                        m_DuctEndPoint = .Get(Of XYZ)(m_DuctSchema.GetField("EndPoint"), UnitTypeId.Centimeters)
                        m_DuctLength = .Get(Of Double)(m_DuctSchema.GetField("Length"), UnitTypeId.Centimeters)
                        DuctType = .Get(Of Integer)(m_DuctSchema.GetField("Type"))
                        DuctUpdaterOptions = .Get(Of Integer)(m_DuctSchema.GetField("UpdaterOptions"))
                        DuctCanBeUpdated = .Get(Of Boolean)(m_DuctSchema.GetField("CanBeUpdated"))
                    End If
                End With

                Return True
            Catch ex As ArgumentNullException
                ' Each catch sets AsError and appends the exception text. The specific and general
                ' handlers do the same thing.
                m_AsError = True
                m_ErrorMessage &= ex.Message
            Catch ex As ArgumentException
                m_AsError = True
                m_ErrorMessage &= ex.Message
            Catch ex As InvalidOperationException
                m_AsError = True
                m_ErrorMessage &= ex.Message
            Catch ex As Exception
                m_AsError = True
                m_ErrorMessage &= ex.Message
                Return Nothing
            End Try
        End If
    End Function
    ''' <summary>
    ''' Returns False when the schema is not loaded. If the duct already holds valid data, it is
    ''' read back into the fields first, so the stored values replace the in-memory ones before the
    ''' rewrite. Only VersionAddIn and VersionSchema then come from the constructor.
    ''' </summary>
    Public Function SetDatasExtention() As Boolean
        ' Creation du stockage de donnees...

        If m_SchemaExist Then
            ' On ne crée ici que les stockages de données qui n'en possède pas...
            If DatasAviable() = DuctDataStatus.None Then
                GetDatasExtention()
            Else
                ' A fresh Entity starts empty. WriteDatasExtention then fills every field before
                ' attaching it to the duct.
                m_Entity = New Entity(DuctSchema)
            End If
            Return WriteDatasExtention()
        End If
    End Function
    Public Function UpdateDatasExtention() As Boolean
        ' The rewrite runs only when a previous check found valid data. It writes the current
        ' fields into the m_Entity that check loaded, and returns False otherwise.
        If m_AsDatas Then
            Return WriteDatasExtention()
        End If
    End Function
    ''' <summary>
    ''' Writes eleven fields, and each name passed to GetField must exist in the schema. StartPoint,
    ''' EndPoint and Length are written in centimeters, matching the Get calls above.
    ''' </summary>
    Private Function WriteDatasExtention() As Boolean
        Try
            m_ErrorMessage =
                "Une erreur c'est produite lors de l'écriture des datas de la gaine" & ControlChars.CrLf &
                ControlChars.CrLf

            ' ********************************************************************************
            ' Pour ajouter ou modifier l'entité dans l'élément en cours d'édition
            ' Ajouter : dans l'appel SetEntity() avec l'entité écrite auparavant
            ' (la position en mémoire ne change pas)
            ' **********************************************************************************
            With m_Entity
                .Set(Of String)(DuctSchema.GetField("VersionAddIn"), m_AddinVersion)
                .Set(Of String)(DuctSchema.GetField("VersionSchema"), m_VersionSchema)
                .Set(Of ElementId)(DuctSchema.GetField("DuctId"), m_DuctId)
                .Set(Of IList(Of ElementId))(DuctSchema.GetField("DependencyIds"), m_DependencyIds)
                .Set(Of IList(Of ElementId))(DuctSchema.GetField("ClampIds"), m_ClampIds)
                .Set(Of Integer)(DuctSchema.GetField("Type"), DuctType)
                .Set(Of Integer)(DuctSchema.GetField("UpdaterOptions"), DuctUpdaterOptions)
                .Set(Of Boolean)(DuctSchema.GetField("CanBeUpdated"), DuctCanBeUpdated)

                .Set(Of XYZ)(DuctSchema.GetField("StartPoint"), m_DuctStartPoint, UnitTypeId.Centimeters)
                .Set(Of XYZ)(DuctSchema.GetField("EndPoint"), m_DuctEndPoint, UnitTypeId.Centimeters)
                .Set(Of Double)(DuctSchema.GetField("Length"), m_DuctLength, UnitTypeId.Centimeters)

                ' SetEntity stores the filled entity on the duct. As a document change, it needs a
                ' transaction already started by the caller.
                m_Duct.SetEntity(m_Entity)
            End With
            Return True
        Catch ex As ArgumentNullException
            m_AsError = True
            m_ErrorMessage &= ex.Message
        Catch ex As ArgumentException
            m_AsError = True
            m_ErrorMessage &= ex.Message
        Catch ex As InvalidOperationException
            m_AsError = True
            m_ErrorMessage &= ex.Message
        Catch ex As Exception
            m_AsError = True
            m_ErrorMessage &= ex.Message
            ' An unexpected exception returns False. The specific catches above also end with
            ' False, because the function ends without a Return.
            Return Nothing
        End Try
    End Function

#End Region

End Class
