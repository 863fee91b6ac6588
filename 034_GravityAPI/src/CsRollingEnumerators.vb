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
            ' Every check a rolling between two parallel runs can pass: all but Perpendicular.
            Yes = Straightpipes Or SimilarMEPSystem Or SameLevel Or SameDiameter Or Parallel Or Offset Or DiameterFactor Or Standard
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
        ''' The pipe creator computes two ways: Default (the rolling found from the pipes' geometry:
        ''' the elbow, offset and tee commands) and IsCustomer (the nappe: the branch turned about
        ''' the first pipe to meet the second). The duct creator's TypeRolling_* names are the same
        ''' two kinds.
        ''' </summary>
        Public Enum TypeRolling
            [Default] = 0
            Elbow = [Default]
            IsCustomer = 1
            RollingOffset = [Default]
            RollingAtLevel = [Default]
            PipeRolling = IsCustomer
            __90 = IsCustomer
            TypeRolling_TangentOrTangentLine = [Default]
            TypeRolling_Offset = IsCustomer
        End Enum

        ''' <summary>
        ''' The pipe creator computes its points in two ways: Rolling2D, from the first pipe's far
        ''' end (two elbows: Pipe, ProducesElbow), and Curve1D, on the first pipe, which runs on
        ''' past the fitting (Tee45, FittingComingBack, Fitting). The duct command's Duct is the
        ''' duct creator's RollingTypeElement_TangentOrTangentLine.
        ''' </summary>
        Public Enum RollingTypeElement
            Pipe = Rolling2D
            Duct = RollingTypeElement_TangentOrTangentLine
            Curve = 2
            Curve1D = 3
            Fitting = Curve1D
            FittingComingBack = Curve1D
            Elbow = 6
            Elbow90 = 7
            Tee45 = Curve1D
            Jonction = 9
            Union = 10
            EndElement = 11
            FollowPipe = 12
            Permanent = 13
            ProducesElbow = Rolling2D
            Rolling2D = 15
            RollingTypeElement_TangentOrTangentLine = 16
            RollingTypeElement_Offset = 17
        End Enum

        ''' <summary>
        ''' The pipe creator places OnHorizontal (the rolling centred between the pipes' far ends:
        ''' the offset dialogue's first option, UpToDown) or OnVertical (its default: from the
        ''' angle, DownToUp, and the nappe's Automatic and ChangeType).
        ''' </summary>
        Public Enum RollingTypePlacement
            Automatic = OnVertical
            ChangeType = OnVertical
            OnHorizontal = 2
            OnVertical = 3
            DownToUp = OnVertical
            UpToDown = OnHorizontal
            RollingTypePlacement_ZeroPlacement = 6
            RollingTypePlacement_MiddlePlacement = 7
        End Enum

        Public Enum RollingPosition
            Start = 0
            [End] = 1
        End Enum

    End Module

End Namespace
