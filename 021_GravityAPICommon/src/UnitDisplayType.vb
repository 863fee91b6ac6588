Public Enum UnitDisplayType
    ''' <summary>
    ''' Millimeters is value 0, so an unset UnitDisplayType means millimeters.
    ''' </summary>
    Millimeters
    Centimeters
    ' Names 034's commands pass (issue 11). The millimetre and centimetre spellings are the
    ' same values, so CsConvertUnitUtils converts them; the others are values of their own.
    Millimeter = Millimeters
    Milimeter = Millimeters
    Smb_mm = Millimeters
    Mm = Millimeters
    ToMm = Millimeters
    DisplayMillimeters = Millimeters
    Centimeter = Centimeters
    Cm = Centimeters
    Meter
    Meters
    Feet
    Ft
    FractionalFeet
    Internal
    Metric
    Imperial
    Mixed
    [Default]
    DisplayUnit
    FromProject
    UseDocumentsUnit
    Revit
    Standard
    Coordinates
    LongValue
    ShortValue
    umd_default
    DialogBox
    V1000mm
    Foot = Feet
End Enum
