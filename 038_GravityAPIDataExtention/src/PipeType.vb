' Pipe kinds with French display text; implicit values run from 0 for Other to 4 for Gaz.
Imports System.ComponentModel

<System.Flags>
Public Enum PipeType
    <Description("Autre")> Other = 0
    <Description("Eau")> Water
    <Description("Eau Usée")> Wastewater
    <Description("Air")> Air
    <Description("Gaz")> Gaz
End Enum
