Imports System.ComponentModel

Namespace Gravity.WPF.Licence.Manager
''' <summary>
''' None is the default zero value; Essais is the trial period.
''' </summary>
Public Enum LicStatus
    <Description("Aucune")>
    None
    <Description("Valide")>
    Valid
    <Description("Pas valide")>
    Invalid
    <Description("Période d'essais")>
    Essais
    <Description("Echue")>
    Expired
End Enum
End Namespace
