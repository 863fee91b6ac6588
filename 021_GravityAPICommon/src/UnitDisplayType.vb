Public Enum UnitDisplayType
    ''' <summary>
    ''' Millimeters is value 0, so an unset UnitDisplayType means millimeters.
    ''' </summary>
    Millimeters
    Centimeters
End Enum
