' Tells a standard union from any other, with French display labels.
Imports System
Imports System.ComponentModel

Public Enum TypeUnion
    <Description("Union standard")>
    Standard = 0

    <Description("Autre Union")>
    Other = 1

End Enum
