' Lists what a clamp serves, each member carrying a French Description label, with Other as zero
' and the rest as separate powers of two.
Imports System.ComponentModel

Namespace Gravity.API.ModularSupportSystem
Public Enum ClampToBeUseFor
    <Description("Autre")> Other = 0
    <Description("Canalisation")> Pipe = 1
    <Description("Gaine de ventilation")> Duct = 2
    ''' <summary>
    ''' Formwork and Support are 4 and 8 here but 8 and 4 in ClampForTypeInking, so converting
    ''' between the two enums by numeric value mixes them up.
    ''' </summary>
    <Description("Coffrage")> Formwork = 4
    <Description("Supportage")> Support = 8
End Enum
End Namespace
