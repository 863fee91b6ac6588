''' <summary>
''' Schema identifiers for this add-in's extensible storage. The vendor id is the same RGY_ string
''' that CsSchemaUtils filters on. Each schema has a GUID, name and version triple: clamp and pipe
''' at version 1.0, and clamp, pipe and duct at version 2.0. Clamp and pipe reuse the same schema
''' name across both versions, so only the GUID tells version 1 from version 2.
''' </summary>
Public Class DataExtentionConstants
    Public Const SCHEMABUILDER_VENDORID As String = "RGY_"

    'Schema entité Clamp V1
    Public Const CLAMP_SCHEMABUILDER_SCHEMA_GUID_V1 As String = "1823E8B5-D8D7-40F5-8232-E4F414AC8506"
    Public Const CLAMP_SCHEMABUILDER_SCHEMA_NAME_V1 As String = "ClampSchema"
    Public Const CLAMP_SCHEMABUILDER_SCHEMA_VERSION_V1 As String = "1.0"

    'Schema entité Pipe V1
    Public Const PIPE_SCHEMABUILDER_SCHEMA_GUID_V1 As String = "7BBFD509-EEE2-4A07-9D6F-126537F65135"
    Public Const PIPE_SCHEMABUILDER_SCHEMA_NAME_V1 As String = "PipeSchema"
    Public Const PIPE_SCHEMABUILDER_SCHEMA_VERSION_V1 As String = "1.0"


    'Schema entité Clamp V2
    Public Const CLAMP_SCHEMABUILDER_SCHEMA_GUID_V2 As String = "85779B6F-992E-4212-877A-E596EF5F3FD6"
    Public Const CLAMP_SCHEMABUILDER_SCHEMA_NAME_V2 As String = "ClampSchema"
    Public Const CLAMP_SCHEMABUILDER_SCHEMA_VERSION_V2 As String = "2.0"

    'PipeSchema
    Public Const PIPE_SCHEMABUILDER_SCHEMA_GUID_V2 As String = "3768B191-8490-4ED0-BB6E-175DC6E4E68E"
    Public Const PIPE_SCHEMABUILDER_SCHEMA_NAME_V2 As String = "PipeSchema"
    Public Const PIPE_SCHEMABUILDER_SCHEMA_VERSION_V2 As String = "2.0"

    'DuctSchema
    Public Const DUCT_SCHEMABUILDER_SCHEMA_GUID_V2 As String = "B9B82BF7-569E-4B6E-B436-0B54EA871BDB"
    Public Const DUCT_SCHEMABUILDER_SCHEMA_NAME_V2 As String = "DuctSchema"
    Public Const DUCT_SCHEMABUILDER_SCHEMA_VERSION_V2 As String = "2.0"
End Class
