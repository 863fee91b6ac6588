''' <summary>
''' OtherElement is 0, the default value of an unset filter.
''' </summary>
Public Enum TypeFilter
    OtherElement = 0
    PipeFitting = 1
    PipeAccessory = 2
    PlumbingFixture_Wc = 3  'Appareils sanitaires ="IPD-pct,elmts,toilet"
    PlumbingFixture_Pct = 4 'Appareils sanitaires ="IPD-pct,elmts,toilet"
    MechanicalEquipment = 5 'équipement électromécanique
End Enum
