Namespace Dravetix.Win.FtpUtils
Namespace DataSet
Partial Class DsVersionIdents
    Inherits Global.System.Data.DataSet
    
    Partial Public Class TblCodesDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnid_code_application As Global.System.Data.DataColumn
        
        Private columnCode_Langue As Global.System.Data.DataColumn
        
        Private columnCode_Version As Global.System.Data.DataColumn
        
        Private columnid_version As Global.System.Data.DataColumn
        
        Private columnNom_Projet As Global.System.Data.DataColumn
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TblCodesRow
        Inherits Global.System.Data.DataRow
        
        Private tableTblCodes As TblCodesDataTable
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class TblCodesRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TblCodesRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
    End Class
    
    Partial Public Class TblIdentDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnid_code_application As Global.System.Data.DataColumn
        
        Private columnIdent As Global.System.Data.DataColumn
        
        Private columnid_ident As Global.System.Data.DataColumn
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class TblIdentRow
        Inherits Global.System.Data.DataRow
        
        Private tableTblIdent As TblIdentDataTable
        
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class TblIdentRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As TblIdentRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
    End Class
End Class
End Namespace
End Namespace
