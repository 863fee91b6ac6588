' Fixed absolute folder paths under the Gravity program-data root, and bare file names used by the
' families explorer. The file names carry no folder part, so each must be combined with a folder
' to locate a file.
Namespace Constant
Public Class DragDropExplorerConstants
    ''' <summary>
    ''' Path Default Data Gravity
    ''' </summary>
    Public Const PATH_BASE_PROGRAM_DATA As String = "C:\ProgramData\Gravity"
    ''' <summary>
    ''' Path stockage des datas Gravity
    ''' </summary>
    Public Const PATH_BASE_FAMILIES_EXPLORER_XML_DATAS As String = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\XmlDatas"
    Public Const PATH_BASE_MRU_LIST As String = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\MRU"
    ''' <summary>
    ''' Holds the same value as PATH_BASE_PROGRAM_DATA but is a separate constant, so changing one
    ''' leaves the other unchanged.
    ''' </summary>
    Public Const PATH_BASE_MRU_DEFPATH As String = "C:\ProgramData\Gravity"
    Public Const PATH_BASE_FAMILIES_EXPLORER_IMAGES_CATEGORIE As String = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images Categorie"
    Public Const DEFAULT_IMAGES_CATEGORIE As String = "Smile_N 32x32.png"
    Public Const DATA_CATEGORIE_XML_FILE As String = "Categorie.xml"
    Public Const MRU_FOLDERPATH_XML_FILE As String = "MruFolderPath.xml"
    Public Const PATH_BASE_IMAGES_GRAVITY As String = "C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\Images"

End Class
End Namespace
