''' <summary>
''' AsError is zero, so an unset status reads as an error.
''' </summary>
Public Enum ImportSytemStatus
    'Error status
    AsError = 0

    'Action cancelled by user.
    Canceled = 1 ' 2^0

    Success = 2 ' 2^1

End Enum
