' Numbers six length units from 1 to 6, with 0 meaning no unit.
Namespace Gravity.WPF.RoutingPreference.MVVM
    Public Enum InsUnits As Integer
            None = 0
            Inches = 1
            Feet = 2
            Miles = 3
            Milimeter = 4
            Centimeter = 5
            Meter = 6
        End Enum

End Namespace
