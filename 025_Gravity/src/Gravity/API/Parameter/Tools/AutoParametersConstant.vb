' Holds fixed default names, one folder and two text files, as public constants that other code
' can read.
Namespace Gravity.API.Parameter.Tools
Public Class AutoParametersConstant

    Public Const DEFAULT_FOLDER_AUTOPARAMETER As String = "Shared Parameter"
    Public Const DEFAULT_FILENAME_FAMILY_PARAMETER As String = "Family Parameter Gravity.txt"
    Public Const DEFAULT_FILENAME_SHARED_PARAMETER As String = "Shared Parameter Gravity.txt"

End Class
End Namespace
