' Status codes for clamp data: no entity, empty or unmatched schema GUID, no data, each with
' French Description text.
Imports System.ComponentModel

<Flags()>
Public Enum ClampDataStatus
    <Description("Aucune Erreur")> None
    <Description("Pas d'entité")> NotEntity
    <Description("Guid vide")> SchemaGuidEmpty
    <Description("Guid ne correspond pas")> SchemaGuidUnmatched
    <Description("Aucune Data")> NotData
End Enum
