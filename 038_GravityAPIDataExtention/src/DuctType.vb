' Duct kind with French display text; Other is 0 and Air is 1.
Imports System.ComponentModel

<System.Flags>
Public Enum DuctType
    <Description("Autre")> Other = 0
    <Description("Air")> Air
End Enum
