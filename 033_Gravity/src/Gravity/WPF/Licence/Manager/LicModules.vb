' Names the licensable modules, each with a French display description.
Imports System.ComponentModel
Namespace Gravity.WPF.Licence.Manager
Public Enum LicModules
    <Description("Aucun")>
    None
    <Description("Gravity")>
    Gravity
    <Description("BelriRix")>
    BelriRix
End Enum
End Namespace
