''' <summary>
''' The GUIDs of the full V2 schemas, as text (the values of DataExtentionConstants). The
''' branch-by-outlet schema is the third schema SchemaV2Constructor builds, the duct schema.
''' </summary>
Public Class SchemaGuid
    Public Const SchemaV2_ClampFull As String = DataExtentionConstants.CLAMP_SCHEMABUILDER_SCHEMA_GUID_V2
    Public Const SchemaV2_PipeFull As String = DataExtentionConstants.PIPE_SCHEMABUILDER_SCHEMA_GUID_V2
    Public Const SchemaV2_BranchByOutletFull As String = DataExtentionConstants.DUCT_SCHEMABUILDER_SCHEMA_GUID_V2
End Class
