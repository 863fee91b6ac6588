Namespace Common

    ''' <summary>
    ''' The enumerations the rolling, nappe and placing commands share. MustControl is a set of
    ''' flags: the rolling creators run one check per bit set (511 sets the nine control bits).
    ''' The MustControl_* names are the duct creator's names for the same bits.
    ''' </summary>
    Public Module CsRollingEnumerators

        <Flags>
        Public Enum MustControl
            None = 0
            Straightpipes = 1
            SimilarMEPSystem = 2
            SameLevel = 4
            SameDiameter = 8
            Parallel = 16
            Perpendicular = 32
            Offset = 64
            DiameterFactor = 128
            Standard = 256
            Yes = 511
            Ped_Initial = 512
            Pedf_Initial = 1024
            ElbowAfterAfter = 2048
            ElbowBeforeBefore = 4096
            MustControl_StraightDucts = Straightpipes
            MustControl_SimilarMepSystem = SimilarMEPSystem
            MustControl_SameLevel = SameLevel
            MustControl_SameDiameter = SameDiameter
            MustControl_Parallel = Parallel
            MustControl_Perpendicular = Perpendicular
            MustControl_Offset = Offset
        End Enum

        ''' <summary>
        ''' The pipe creator computes two ways: Default (the two-elbow rolling, from the pipes'
        ''' geometry) and IsCustomer (angles the user gave: the dialogue, tee and nappe
        ''' commands). The duct creator reads the TypeRolling_* values.
        ''' </summary>
        Public Enum TypeRolling
            [Default] = 0
            Elbow = [Default]
            IsCustomer = 1
            RollingOffset = IsCustomer
            RollingAtLevel = IsCustomer
            PipeRolling = IsCustomer
            __90 = IsCustomer
            TypeRolling_TangentOrTangentLine = 5
            TypeRolling_Offset = 6
        End Enum

        ''' <summary>
        ''' The pipe creator computes its points in two ways, Rolling2D (between the two pipes) and
        ''' Curve1D; the two-elbow rolling names Pipe, which is the Rolling2D computation.
        ''' </summary>
        Public Enum RollingTypeElement
            Pipe = Rolling2D
            Duct = 1
            Curve = 2
            Curve1D = 3
            Fitting = 4
            FittingComingBack = 5
            Elbow = 6
            Elbow90 = 7
            Tee45 = 8
            Jonction = 9
            Union = 10
            EndElement = 11
            FollowPipe = 12
            Permanent = 13
            ProducesElbow = 14
            Rolling2D = 15
            RollingTypeElement_TangentOrTangentLine = 16
            RollingTypeElement_Offset = 17
        End Enum

        Public Enum RollingTypePlacement
            Automatic = 0
            ChangeType = 1
            OnHorizontal = 2
            OnVertical = 3
            DownToUp = 4
            UpToDown = 5
            RollingTypePlacement_ZeroPlacement = 6
            RollingTypePlacement_MiddlePlacement = 7
        End Enum

        Public Enum RollingPosition
            Start = 0
            [End] = 1
        End Enum

    End Module

End Namespace
