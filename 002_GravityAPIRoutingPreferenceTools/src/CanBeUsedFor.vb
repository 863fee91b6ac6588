' Bit flags saying which lists an item may appear in; the Description attributes hold the French
' display labels.
Imports System.ComponentModel

Public Enum CanBeUsedFor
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
    Both = 8
    BothParallelAndPerpendicular = 16
    Both_Size_Set = 32
    Cross = 64
    IsMain_IsBranch = 128
    Jonction = 256
    ModularSystemAssembly = 512
    Movement = 1024
    MultiPlane = 2048
    MultiPlaneOrUnknow = 4096
    PipingSystem = 8192
    Plan = 16384
    Rolling = 32768
    Standard = 65536
    TeeBranch = 131072
    ''' <summary>
    ''' All equals Alls, value 1 Or 2 Or 4 = 7, so it covers only the three list flags and none of
    ''' the values from 8 upward.
    ''' </summary>
    All = Alls
End Enum
