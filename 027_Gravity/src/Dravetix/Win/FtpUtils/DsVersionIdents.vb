Namespace Dravetix.Win.FtpUtils
Namespace DataSet
Partial Class DsVersionIdents

    Partial Class TblCodesDataTable
    End Class

    Partial Class TblCodesRow
    End Class

    Partial Class TblIdentDataTable
    End Class

    Partial Class TblIdentRow
    End Class

End Class
End Namespace
End Namespace
