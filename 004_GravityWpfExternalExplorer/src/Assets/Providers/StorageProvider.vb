Namespace Assets.Providers
    ''' <summary>
    ''' Base of the storage data providers (StorageDataProvider); they only call its constructor.
    ''' </summary>
    Public MustInherit Class StorageProvider
    End Class
End Namespace
