' Lists the categories a clamp can be tied to, each with a French display label held in its
' Description attribute; the nonzero values are distinct powers of two, so combining them with Or
' keeps each one distinguishable.
Imports System.ComponentModel

Namespace Gravity.API.ModularSupportSystem
Public Enum ClampForTypeInking

    <Description("Autre")> Other = 0
    <Description("Murs")> Wall = 1
    <Description("Sols")> Floor = 2
    <Description("Supportage")> Support = 4
    <Description("Coffrage")> Formwork = 8

End Enum
End Namespace
