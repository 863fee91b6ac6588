' Holds fixed folder and file names for automatic parameter setup: an auto-parameter folder, a
' families folder, three family-parameter text files and one shared-parameter text file.
Namespace Constant
Public Class AutoParametersConstant
    Public Const DEFAULT_FOLDER_AUTOPARAMETER As String = "AutoParameter"
    Public Const DEFAULT_FOLDER_FAMILIES As String = "Familles"
    Public Const DEFAULT_FILENAME_FAMILY_PARAMETER As String = "Family Parameter Gravity.txt"
    Public Const DEFAULT_FILENAME_FAMILY_Gravity_PARAMETER As String = "Family Parameter BelriRix.txt"
    Public Const DEFAULT_FILENAME_FAMILY_EASYTECH_PARAMETER As String = "Family Parameter Easy-Tech.txt"
    Public Const DEFAULT_FILENAME_SHARED_PARAMETER As String = "Shared Parameter Gravity.txt"
End Class
End Namespace
