Namespace DataSet
Partial Class DsDataDimGaz


    Partial Class DimGazDataTable

    End Class

End Class
End Namespace
