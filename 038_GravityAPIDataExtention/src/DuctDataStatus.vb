' Status codes for duct data reads, with French display text; implicit values run 1 to 4 in
' declaration order.
Imports System.ComponentModel

<System.Flags>
Public Enum DuctDataStatus
    <Description("Aucune Erreur")> None = 0
    <Description("Pas d'entité")> NotEntity
    <Description("Guid vide")> SchemaGuidEmpty
    <Description("Guid ne correspond pas")> SchemaGuidUnmatched
    <Description("Aucune Data")> NotData
End Enum
