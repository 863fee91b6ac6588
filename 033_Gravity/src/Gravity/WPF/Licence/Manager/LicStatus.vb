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
    ' The names 034 (Gravity.API) tests: Sucess and Trial are Valid and Essais; the manager sets
    ' neither error status.
    Sucess = Valid
    Trial = Essais
    Error_signature_file = 5
    Error_wrong_option = 6
End Enum
End Namespace
