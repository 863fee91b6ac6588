' Holds IFC export parameter names as shared string constants for name lookups.
Namespace Gravity.API.Parameter.Tools


Public Class IfcParametersConstant

  Public Const IFC_ExportAs As String = "IfcExportAs"
  Public Const IFC_ExportType As String = "IfcExportType"
  Public Const IFC_Description As String = "IfcDescription"

End Class
End Namespace
