' Returns the extensible storage schema for document settings. Schema.Lookup gives one already in
' memory; otherwise a SchemaBuilder defines it with a vendor id, public write and vendor-only read
' access, and two string fields. It also adds one string-to-string map field per distinct
' BuiltInSettings value, named Setting0, Setting1 and so on from the SettingsConstants prefix.
' ExistSettingsSchema only tests whether the schema is registered.
Imports Autodesk.Revit
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage

Module SettingsDocumentSchema
    ''' <summary>
    ''' The GUID for the schema defined in this sample.
    ''' </summary>
    Private ReadOnly SchemaGuid As New Guid("{88C70BA1-FC68-445D-BDD1-31970E57656C}")

    ''' <summary>
    ''' Get the Schema
    ''' </summary>
    Public Function GetSettingsSchema() As Schema

        Dim existingSchema As Schema = Schema.Lookup(SchemaGuid)
        If existingSchema IsNot Nothing Then Return existingSchema
        Try
            ' Longueur des enumeration
            Dim lenBuiltInSettings As Integer = System.Enum.GetValues(GetType(BuiltInSettings)).Cast(Of Integer).Distinct.Count
            Dim builder As New SchemaBuilder(SchemaGuid)
            With builder
                .SetVendorId("RGY_")
                .SetWriteAccessLevel(AccessLevel.Public)
                .SetReadAccessLevel(AccessLevel.Vendor)
                ' set the name of the schema
                .SetSchemaName("GravityDocumentSettings")
                .SetDocumentation("Gravity Document Settings")

                ' Add fields to store 
                .AddSimpleField("VersionAddin", GetType(String))
                .AddSimpleField("VersionSchema", GetType(String))
                ' Add fields to store key-value pairs
                For i = 0 To lenBuiltInSettings - 1
                    Dim MapField As String = SettingsConstants.SettingsDocument_FieldNamePrefix + i.ToString
                    .AddMapField(MapField, GetType(String), GetType(String))
                Next
            End With
            GetSettingsSchema = builder.Finish()
        Catch ex As Exception
            ' On failure the error is shown in a task dialog, and the function returns Nothing
            ' because no value was assigned.
            Dim taskDialog = New TaskDialog("GetSettingsSchema") With {
                    .MainInstruction = "La création du schéma a échoué !.",
                    .MainContent = ex.Message,
                    .MainIcon = TaskDialogIcon.TaskDialogIconError
                    }
            taskDialog.Show()
        End Try
    End Function

    Public Function ExistSettingsSchema() As Boolean

        Return Schema.Lookup(SchemaGuid) IsNot Nothing
    End Function
End Module
