''' <summary>
''' Groups the data-type and parameter-group identifier strings, each written as a namespace, a
''' colon, a name and a version suffix. As VB Const values, they are copied into any code that uses
''' them at compile time.
''' </summary>
Public Class ParameterConstants

    Public Const TYPE_STRING As String = "autodesk.spec:spec.string-2.0.0"
    Public Const TYPE_INT64 As String = "autodesk.spec:spec.int64-2.0.0"
    Public Const TYPE_BOOL As String = "autodesk.spec:spec.bool-1.0.0"
    Public Const TYPE_MULTILINE As String = "autodesk.spec.aec:multilineText-2.0.0"

    Public Const GROUPE_IDENTITY As String = "autodesk.parameter.group:identityData-1.0.0"
    Public Const GROUPE_TEXT As String = "autodesk.parameter.group:text-1.0.0"
    Public Const GROUPE_GENERAL As String = "autodesk.parameter.group:general-1.0.0"
    Public Const GROUPE_VISIBILITY As String = "autodesk.parameter.group:visibility-1.0.0"
    Public Const GROUPE_OTHER As String = ""

End Class
