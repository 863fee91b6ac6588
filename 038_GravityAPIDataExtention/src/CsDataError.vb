''' <summary>
''' Named error cases for reading extended data from elements.
''' </summary>
Public Class CsDataError
    Public Enum DataExtentionError
        Unknow
        NotEntity
        SchemaGuidEmpty
        SchemaGuidUnmatched
    End Enum
End Class
