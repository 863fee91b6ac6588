' Clamp kinds, pipe, duct or other, each labelled with French Description text.
Imports System.ComponentModel

<Flags()>
Public Enum ClampType
    <Description("Canalisation")> Pipe
    <Description("Gaine de ventilation")> Duct
    <Description("Autre")> Other
End Enum
