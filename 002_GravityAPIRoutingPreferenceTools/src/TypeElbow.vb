' Tells an elbow from a bend, with French display labels.
Imports System
Imports System.ComponentModel

Public Enum TypeElbow
    <Description("Coude")>
    Elbow = 0

    <Description("Cintre")>
    Arch = 1

End Enum
