' Names of keys, folders and files for Gravity and Revit family and template locations. The three
' PATH_BASE values are plain identifiers, not file-system paths.
Namespace Constant
Public Class GravityConstants

    Public Const PATH_BASE_FAMILY_GRAVITY As String = "GravityFamilyBasePath"
    Public Const PATH_BASE_TEMPLATE_GRAVITY As String = "GravityTemplateBasePath"
    Public Const PATH_BASE_FAMILY_REVIT As String = "RevitFamilyBasePath"
    Public Const FOLDER_SUPPORT_GRAVITY As String = "Support"
    Public Const FOLDER_DATAS_GRAVITY As String = "DATAS"
    ''' <summary>
    ''' Contains an accented character, so it must match the folder name exactly.
    ''' </summary>
    Public Const FOLDER_PARAMETERS_GRAVITY As String = "Paramètres"
    Public Const FOLDER_GABARIT_GRAVITY As String = "Gabarit"
    Public Const FOLDER_CLAMPS_LIBRARY As String = "CLAMPS"

    ''' <summary>
    ''' File names only: each needs a folder joined to it before use.
    ''' </summary>
    Public Const ADDITIONAL_FAMILY_PATHS As String = "AdditionalFamilyPaths.xml"
    Public Const ADDITIONAL_GRAVITY_PATHS As String = "AdditionalGravityPaths.xml"

    Public Const DATA_PROFILE_PARAMETER As String = "DataProfileParameter.xml"
    Public Const DATA_FILTER_SYMBOLE_MANAGER As String = "DatafilterSymboleManager.xml"
    Public Const CVS_FILE_RACGAZ As String = "RAC_GAZ.csv"

End Class
End Namespace
