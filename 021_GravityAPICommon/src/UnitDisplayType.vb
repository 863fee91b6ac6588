Public Enum UnitDisplayType
    ''' <summary>
    ''' Millimeters is value 0, so an unset UnitDisplayType means millimeters.
    ''' </summary>
    Millimeters
    Centimeters
    ' Names 034's and 028's commands pass, each converted as its callers read it: the millimetre
    ' and centimetre spellings, and the names read beside a value in mm (Metric: RevitTool's
    ' diameters, the clamp's minimum distance; Revit: DiameterInmm) or in cm (DisplayUnit,
    ' UseDocumentsUnit: the level messages), are the same values; Meters and Feet convert on their
    ' own. The others are values of their own, which CsConvertUnitUtils converts to 0.
    Millimeter = Millimeters
    Milimeter = Millimeters
    Smb_mm = Millimeters
    Mm = Millimeters
    ToMm = Millimeters
    DisplayMillimeters = Millimeters
    Metric = Millimeters
    Revit = Millimeters
    Centimeter = Centimeters
    Cm = Centimeters
    DisplayUnit = Centimeters
    UseDocumentsUnit = Centimeters
    Meters
    Meter = Meters
    Feet
    Foot = Feet
    Ft = Feet
    FractionalFeet = Feet
    Internal = Feet
    Imperial
    Mixed
    [Default]
    FromProject
    Standard
    Coordinates
    LongValue
    ShortValue
    umd_default
    DialogBox
    V1000mm
End Enum
