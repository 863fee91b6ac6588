Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports System.Windows.Forms
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB.ExtensibleStorage

''' <summary>
''' SettingsDocument_SchemaGuid must equal the Guid in SettingsDocumentSchema, and the prefix builds
''' the map field names Setting0, Setting1 and so on. Changing either means stored data is no longer
''' found.
''' </summary>
Public Class SettingsConstants
    ''' <summary>
    ''' The field name for the schema defined in this sample.
    ''' </summary>
    Public Const SettingsDocument_FieldNamePrefix As String = "Setting"

    ''' <summary>
    ''' The version for the schema defined in this sample.
    ''' </summary>
    Public Const SettingsDocument_VersionSchema As String = "1.0"

    ''' <summary>
    ''' The GUID for the schema defined in this sample.
    ''' </summary>
    Public Const SettingsDocument_SchemaGuid As String = "{88C70BA1-FC68-445D-BDD1-31970E57656C}"

    ''' <summary>
    ''' The name for a Data Storage instance associated with the schema in this sample.
    ''' </summary>
    Public Const SettingsDocument_DataStorageName As String = "GravityDocumentSettings"

    ''' <summary>
    ''' The GUID Old for Data Storage instance associated with the schema in this sample.
    ''' </summary>
    Public Const SettingsDocument_SchemaGuid_Hold As String = "{9841AAC4-1A72-410C-A547-3400D905379C}"

    ''' <summary>
    ''' The name Old for a Data Storage instance associated with the schema in this sample.
    ''' </summary>
    Public Const SettingsDocument_DataStorageName_Hold As String = "Gravity Settings DataStorage"


End Class
