''' <summary>
''' Simple enumerations for selection kind, fixed rolling angles and request identifiers.
''' </summary>
Public Enum TypeSelection
    Rotation
    Reference
End Enum

Public Enum RollingAngleOptions

    ''' <summary>
    ''' Each member's underlying value equals the number in its name, so converting Angle_45 to
    ''' Integer gives 45.
    ''' </summary>
    Angle15 = 15
    Angle_30 = 30
    Angle_45 = 45
    Angle_60 = 60
    Angle_90 = 90
End Enum

Public Enum RequestId_RotateFittings

    None
    Initialize
    Rotate
    SelectElements
    SelectRotation
    SelectReference
End Enum
