' Names the initialisation choices with explicit values 0 to 4; unlike the clamp enums, these
' values are sequential rather than powers of two.
Namespace Gravity.API.ModularSupportSystem
Public Enum InitType
    No = 0
    Alls = 1
    Pipe = 2
    Duct = 3
    FormWork = 4
End Enum
End Namespace
