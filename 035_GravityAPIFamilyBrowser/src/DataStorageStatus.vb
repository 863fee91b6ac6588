''' <summary>
''' States whether stored data already existed, was just created, or has an outdated version.
''' </summary>
Public Enum DataStorageStatus
    Exist
    Created
    VersionDepreciate
End Enum
