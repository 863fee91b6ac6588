Imports System.ComponentModel

''' <summary>
''' Values are powers of two, so Alls combines all three to give 7.
''' </summary>
Public Enum CanBeUsedFor
    ''' <summary>
    ''' Description attributes hold the French display labels.
    ''' </summary>
    <Description("Aucun")>
    None = 0

    <Description("liste change coudes")>
    InListChangeElbows = 1

    <Description("liste conflits de tuyaux")>
    InListPipeConflicts = 2 ' 2^1

    <Description("liste dégauchi")>
    InListRolling = 4 ' 2^2

    <Description("Tous")>
    Alls = InListChangeElbows Or InListPipeConflicts Or InListRolling
End Enum
