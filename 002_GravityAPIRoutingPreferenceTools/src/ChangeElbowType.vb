Imports System
Imports System.ComponentModel

''' <summary>
''' Inverse is -1, below Elbow, so zero stays Elbow.
''' </summary>
Public Enum ChangeElbowType
    <Description("Inverse")>
    Inverse = -1

    <Description("Coude")>
    Elbow = 0

    <Description("Cintre")>
    Arch = 1

    <Description("Autre")>
    Other = 2

    ' Flags the elbow-change command combines (Remove Or Add): the rule moves to the front.
    <Description("Retire")>
    Remove = 4

    <Description("Ajoute")>
    Add = 8

    None = 16
    Original = 32
    ReplaceSymbol = 48
    Specific = 64
    Undefined = 80
    Unknew = 96
    UseDefault = 112
End Enum
