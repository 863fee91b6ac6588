''' <summary>
''' Default family and type names, kept in French with accents, quote marks and commas exactly as
''' written in the source strings.
''' </summary>
Public Class ClampsConstants

    Public Const CLAMP_DEFAULT_APITYPE_NAME As String = "CLAMP"
    Public Const SUPPORT_DEFAULT_APITYPE_NAME As String = "SUPX"


    ''' <summary>
    ''' Family name that the pipe type names below belong to.
    ''' </summary>
    Public Const PIPE_DEFAULT_FAMILY_NAME As String = "MELRONO_CLFIX_2000_MULTI"

    ''' <summary>
    ''' SYMBOL FOR TAUPE color 
    ''' </summary>
    Public Const PIPE_DEFAULT_FAMILY_SYMBOL_NAME_1 As String = "18-76mm isolé, tige M10"
    Public Const PIPE_DEFAULT_FAMILY_SYMBOL_NAME_2 As String = "18-76mm isolé, tige M10, raccord"

    ''' <summary>
    ''' SYMBOL FOR Ivoire color 
    ''' </summary>
    Public Const PIPE_DEFAULT_FAMILY_SYMBOL_NAME_3 As String = "MELRONO_CLFIX_2000_MULTI"


    Public Const DUCT_DEFAULT_FAMILY_NAME As String = "MELRONO_CLFIX_AIRFIX_MULTI"

    ''' <summary>
    ''' SYMBOL FOR TAUPE color 
    ''' </summary>
    Public Const DUCT_DEFAULT_FAMILY_SYMBOL_NAME_1 As String = "80-1000mm isolé, manchon 1/2""-3/4"""

    ''' <summary>
    ''' SYMBOL FOR Ivoire color 
    ''' </summary>
    Public Const DUCT_DEFAULT_FAMILY_SYMBOL_NAME_2 As String = "MELRONO_CLFIX_AIRFIX_MULTI"

    Public Const FORMWORK_DEFAULT_FAMILY_NAME As String = "MELRONO_CLFIX_COFFRAGE_MULTI"

    ''' <summary>
    ''' SYMBOL FOR TAUPE color 
    ''' </summary>
    Public Const FORMWORK_DEFAULT_FAMILY_SYMBOL_NAME_1 As String = "50-160mm, Pieds Inox"
    ''' <summary>
    ''' SYMBOL FOR Ivoire color 
    ''' </summary>
    Public Const FORMWORK_DEFAULT_FAMILY_SYMBOL_NAME_2 As String = "MELRONO_CLFIX_COFFRAGE_MULTI"


End Class
