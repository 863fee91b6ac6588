' Tells a standard tee from any other, with French display labels.
Imports System
Imports System.ComponentModel

Public Enum TypeTee
    <Description("Té standard")>
    Standard = 0

    <Description("Autre té")>
    Other = 1

End Enum
