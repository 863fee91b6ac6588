Imports System.ComponentModel

Namespace Enumeration

    ''' <summary>The kind of licence a machine holds (stored as an Integer in the registry and the index).</summary>
    Public Enum TypeLicence
        Undefined = -1
        None = 0
        Aucune = None
        Free = 1
        Classic = 2
        Pct = 3
        Debug = 4
        Essais = 5
        Test_Registration = 6
        LiteB = 7
        SINGLEUSER = 8
        MULTIUSER_NONLIMIT = 9
        ACCESSWEB_STD = 10
        ACCESSWEB_NONLIMIT = 11
    End Enum

    ''' <summary>The product a licence is asked for.</summary>
    Public Enum TypeAddin
        Gravity = 0
        GravityBase = 1
        Revit = 2
        Autocad = 3
        AddinControles = 4
        AddinSigedoc = 5
        AddinWindev = 6
        SSCVS = 7
        RGY = 8
        AC = 9
        ACW = 10
        Vehicule = 11
    End Enum

    ''' <summary>How the validity of a licence is bounded.</summary>
    Public Enum TypeCodeLicence
        None = 0
        Echeance = 1
        Illimitee = 2
        Flexible = 3
        LOGINUSERLIC = 4
        XTDEMO1 = 5
    End Enum

    ''' <summary>Where licence data was read from.</summary>
    Public Enum TypeDataProvenance
        None = 0
        Registre = 1
        Fichier = 2
        XmlFile = 3
        Ftp = 4
        Server = 5
        UserControl = 6
    End Enum

    ''' <summary>The values the fitting parameters (TypeUnion, X/Y/K variables, union options, connections) take.</summary>
    Public Class CsFittingParameterEnum

        Public Enum TypesUnion
            NONE = 0
            Aucun = 1
            Aucun_type = 2
            Soudure = 3
            Bride = 4
            MECS = 5
            Opercule = 6
            BOUT_ELECTROSOUDABLE_PE = 7
            BRIDE_BRIDE_RACCORD = 8
            SANIPEX = 9
            NA = 10
        End Enum

        Public Enum TypeVariable
            NONE = 0
            X1 = 1
            X2 = 2
            X3 = 3
            X4 = 4
            Y1 = 5
            Y2 = 6
            K1 = 7
            K2 = 8
            K3 = 9
        End Enum

        ''' <summary>Union types a connector may take, as flags added up in one Integer.</summary>
        <Flags>
        Public Enum UnionMayBe
            Aucun = 0
            Soudure = 1
            Bride = 2
            MECS = 4
            Opercule = 8
            BOUT_ELECTROSOUDABLE_PE = 16
            BRIDE_BRIDE_RACCORD = 32
            SANIPEX = 64
        End Enum

        ''' <summary>What a connector is connected to.</summary>
        Public Enum IsConnectedTo
            Aucun = 0
            Coude = 1
            TE = 2
            Reduction = 3
            Bouchon = 4
        End Enum

    End Class

    ''' <summary>The outcome of checking and loading one family file.</summary>
    Public Class CsParseFamilyStatus

        Public Enum ParseFamilyStatus
            <Description("OK")> Ok = 0
            <Description("Success")> Success = 1
            <Description("Not a valid file")> NotValideFile = 2
            <Description("Family file not found")> NotFoundFamilyFile = 3
            <Description("Invalid version format")> VersionFormatInvalid = 4
            <Description("Incompatible version")> Incompatible = 5
            <Description("System file")> System = 6
            <Description("Family file not found")> FamilyFileNoFound = 7
            <Description("The file holds no family")> FamilyFileNoFamily = 8
            <Description("Family not loaded")> FamilyNoLoad = 9
            <Description("Family loaded")> FamilyLoadYes = 10
            <Description("Family already exists")> FamilyAlreadyExist = 11
        End Enum

    End Class

End Namespace
