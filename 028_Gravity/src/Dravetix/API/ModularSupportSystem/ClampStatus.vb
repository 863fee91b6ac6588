' Names the outcome states of finding and loading a clamp; the values run from zero upward in the
' order they are declared.
Namespace Gravity.API.ModularSupportSystem
Public Enum ClampStatus
    NoFound
    Found
    NotLoaded
    LoadSuccess
    LoadError
    Canceled
    SettingsError
End Enum
End Namespace
