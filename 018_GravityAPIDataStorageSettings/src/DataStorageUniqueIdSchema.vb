Imports Autodesk.Revit.DB.ExtensibleStorage

Module DataStorageUniqueIdSchema
    ''' <summary>
    ''' The GUID for the schema defined in this sample.
    ''' </summary>
    Private ReadOnly schemaGuid As New Guid("{09470C87-0783-4607-9F22-53C14B4E10F0}")

    ''' <summary>
    ''' Get the Schema
    ''' </summary>
    Public Function GetUniqueIdSchema() As Schema

        ' Once a schema with this GUID is registered in the session it is returned as is, so
        ' changes to the builder below take effect only under a new GUID.
        Dim existingSchema As Schema = Schema.Lookup(schemaGuid)
        If existingSchema IsNot Nothing Then Return existingSchema

        Dim builder As SchemaBuilder = New SchemaBuilder(schemaGuid)
        builder.SetVendorId("RGY_")
        builder.SetReadAccessLevel(AccessLevel.Public)
        ' Any add-in can read the Id, but only one with vendor id RGY_ may write it.
        builder.SetWriteAccessLevel(AccessLevel.Vendor)
        ' set the name of the schema
        builder.SetSchemaName("GravityDataStorageUniqueId")
        builder.SetDocumentation("Gravity UniqueId DataStorage for Document Settings")
        ' Add fields to store 
        builder.AddSimpleField("Id", GetType(Guid))

        Return builder.Finish()
    End Function

End Module
