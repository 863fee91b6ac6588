' Tells a standard cross from any other, with French display labels.
Imports System
Imports System.ComponentModel

Public Enum TypeCross
    <Description("Croix standard")>
    Standard = 0

    <Description("Autre Croix")>
    Other = 1

End Enum
