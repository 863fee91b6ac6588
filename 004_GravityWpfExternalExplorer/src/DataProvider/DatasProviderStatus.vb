Namespace DataProvider
    ''' <summary>
    ''' How the classification data was loaded: None (from Classification.xml), or after an error,
    ''' whether the user chose to go on with the built-in defaults.
    ''' </summary>
    Public Enum DatasProviderStatus
        None
        AsErrorAndContinous
        AsErrorAndStop
    End Enum
End Namespace
