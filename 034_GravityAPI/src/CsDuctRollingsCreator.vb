Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Gravity.API.Common

''' <summary>   Creates a duct rollings. </summary>
Public Class CsDuctRollingsCreator

    Private Const _eps As Double = 0.0001
    ''' <summary>
    ''' Read in the constructor for both ducts, so a duct without this diameter parameter fails
    ''' there.
    ''' </summary>
    Const _BipDiameter As Autodesk.Revit.DB.BuiltInParameter = BuiltInParameter.RBS_CURVE_DIAMETER_PARAM

    Private m_MepSystemTypeId As ElementId
    Private m_MepSystemName As String
    Private m_DuctFrom As Mechanical.Duct
    Private m_DuctTo As Mechanical.Duct
    Private m_LevelDuctFrom As Level
    Private m_LevelDuctTo As Level
    Private m_DiameterFrom As Double
    Private m_DiameterTo As Double
    Private m_DiameterFactor As Double = 1.5
    Private m_MustControl As CsRollingEnumerators.MustControl
    Private m_IsParallel As Boolean
    Private m_IsPerpendicular As Boolean
    Private m_IsStraightDucts As Boolean
    Private m_IsSameLevel As Boolean
    Private m_IsSameDiameter As Boolean
    Private m_IsSimilarMepSystem As Boolean
    Private m_IsColinear As Boolean
    Private m_IsOffset As Boolean
    Private m_Angle_1 As Double
    Private m_Angle_2 As Double
    Private m_AngleDucts As Double
    Private m_DistanceAlong As Double
    Private m_DistanceAcross As Double
    Private m_LengthOfRolling As Double
    Private m_LengthOfSpace As Double
    Private m_SpaceOfRolling As Double

    Private m_p00, m_p01, m_q0, m_p10, m_p11, m_q1 As XYZ
    Private m_StartRollingDuct As XYZ
    Private m_EndRollingDuct As XYZ
    Private m_p0, m_p1, m_p2, m_p3 As XYZ
    Private m_v, m_v0, m_v1, m_v2 As XYZ
    Private m_AlongPoint As XYZ
    Private m_MiddlePoint As XYZ
    Private m_Inverse As Boolean
    Private m_InverseDuct As Boolean
    Private m_Picked_1 As XYZ
    Private m_Picked_2 As XYZ
    Private m_PickedPoint_1 As XYZ
    Private m_PickedPoint_2 As XYZ
    Private m_AsConditionForContinue As Boolean
    Private m_Message As String

    Private m_TypePlacement As CsRollingEnumerators.RollingTypePlacement = CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_MiddlePlacement
    Private m_TypeRollingElement As CsRollingEnumerators.RollingTypeElement
    Private m_TypeRolling As CsRollingEnumerators.TypeRolling = CsRollingEnumerators.TypeRolling.TypeRolling_TangentOrTangentLine

    Private m_StartDuctConnectedTo As Connector
    Private m_EndDuctConnectedTo As Connector
    Private m_StartDuctConnector As Connector
    Private m_EndDuctConnector As Connector

    ''' <summary>   Initialise une nouvelle instance de la <see cref=" CsDuctRollingsCreator "/> class. </summary>
    ''' <param name="DuctFrom">      Se connecter à l'adresse <see cref="Gravity.API.CsDuctRollingsCreator.DuctFrom"/></param>
    ''' <param name="DuctTo">        Connectez-vous à<see cref="Gravity.API.CsDuctRollingsCreator.DuctTo"/></param>
    ''' <param name="TypeRolling">   Renvoie ou définit<see cref=" CsRollingEnumerators.TypeRolling "/></param>
    ''' <param name="TypeElement">   Gère la création de la nappe<see cref=" CsRollingEnumerators.RollingTypeElement "/></param>
    Public Sub New(ByVal DuctFrom As Duct, ByVal DuctTo As Duct, ByVal TypeRolling As CsRollingEnumerators.TypeRolling, ByVal TypeElement As CsRollingEnumerators.RollingTypeElement)

        Me.DuctFrom = DuctFrom
        Me.DuctTo = DuctTo
        m_TypeRolling = TypeRolling

        ' Read once here. Later changes to the ducts, or through the DuctFrom and DuctTo
        ' setters, do not refresh the diameters or levels.
        m_DiameterFrom = DuctFrom.Parameter(_BipDiameter).AsDouble
        m_DiameterTo = DuctTo.Parameter(_BipDiameter).AsDouble
        ' TryCast gives Nothing when the id does not lead to a Level. CalculeGeometric then
        ' throws when it compares the level ids.
        m_LevelDuctFrom = TryCast(DuctFrom.Document.GetElement(Me.GetLevelId(DuctFrom)), Level)
        m_LevelDuctTo = TryCast(DuctTo.Document.GetElement(Me.GetLevelId(DuctTo)), Level)
        ' Each flag in this value enables one check in ConditionForContinue: every check two
        ' parallel ducts can pass (Perpendicular would refuse every pair that is Parallel).
        m_MustControl = CsRollingEnumerators.MustControl.Yes
        ' Replaces the 1.5 initialiser, so every instance starts at 1 until DiameterFactor is
        ' set.
        m_DiameterFactor = 1

        m_TypeRollingElement = TypeElement
    End Sub

    ''' <summary>   Gère le calcul ponctuels des nappes. </summary>
    ''' <param name="StartAngle">   L'angle de départ.. </param>
    ''' <param name="EndAngle">     L'angle de fin. </param>
    Public Sub CalculRolling(ByVal StartAngle As Double, ByVal EndAngle As Double)

        m_Angle_1 = StartAngle
        m_Angle_2 = EndAngle

        ' CalculeGeometric is the only code that sets this flag, so it must run first. On a
        ' fresh instance the flag is False and this call only stores the two angles.
        If Not m_AsConditionForContinue Then
            Exit Sub
        End If

        Select Case m_TypeRolling

            Case CsRollingEnumerators.TypeRolling.TypeRolling_TangentOrTangentLine

                Select Case m_TypePlacement

                    Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_ZeroPlacement

                        ' Passing v1, an XYZ, selects the overload that spaces the rolling
                        ' from the duct geometry and Angle_1.
                        CalculeRolling(V, v0, v1)

                    Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_MiddlePlacement

                        ' Passing a Double selects the overload driven by the rolling angle.
                        CalculeRolling(V, v0, m_Angle_1)
                        ' Le calcul de La nappe nous retourne la réelle valeur de m_Angle_2 
                        m_Angle_2 = CsConvertUnitUtils.ConvertRadianToDegrees((m_q1 - m_q0).AngleTo(m_p1 - m_q1))
                End Select


            Case CsRollingEnumerators.TypeRolling.TypeRolling_Offset

                Select Case m_TypePlacement

                    Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_ZeroPlacement

                        CalculeRolling(V, v0, StartAngle)
                        ' Le calcul de La nappe nous retourne la réelle valeur de m_Angle_2 
                        m_Angle_2 = CsConvertUnitUtils.ConvertRadianToDegrees((m_q1 - m_q0).AngleTo(m_p1 - m_q1))


                    Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_MiddlePlacement

                        ' q1 depends on m_Angle_2 here, and it still holds EndAngle at this
                        ' point.
                        CalculeRolling(V, v0, StartAngle)

                End Select


        End Select

    End Sub
    ''' <summary>   Renvoie ou définit<see cref=" CsRollingEnumerators.RollingTypeElement "/>  </summary>
    ''' <value> The type rolling element. </value>
    Public ReadOnly Property TypeRollingElement() As CsRollingEnumerators.RollingTypeElement
        Get
            Return m_TypeRollingElement
        End Get
    End Property

    ''' <summary>   Renvoie ou définit<see cref="Autodesk.Revit.DB.Mechanical.Duct"/> </summary>
    ''' <value> The duct from. </value>
    Public Property DuctFrom() As Duct
        Get
            Return m_DuctFrom
        End Get
        Set(ByVal value As Duct)
            m_DuctFrom = value
        End Set
    End Property

    ''' <summary>   Renvoie ou définit<see cref="Autodesk.Revit.DB.Mechanical.Duct"/> </summary>
    ''' <value> The duct to. </value>
    Public Property DuctTo() As Duct
        Get
            Return m_DuctTo
        End Get
        Set(ByVal value As Duct)
            m_DuctTo = value
        End Set
    End Property

    ''' <summary>   Renvoie ou définit le <see cref="Autodesk.Revit.DB.Level"/> </summary>
    ''' <value> The level duct from. </value>
    Public ReadOnly Property LevelDuctFrom() As Level
        Get
            Return m_LevelDuctFrom
        End Get
    End Property

    ''' <summary>   Renvoie ou définit le <see cref="Autodesk.Revit.DB.Level"/> </summary>
    ''' <value> The level duct to. </value>
    Public ReadOnly Property LevelDuctTo() As Level
        Get
            Return m_LevelDuctTo
        End Get
    End Property

    ''' <summary>
    ''' Obtient une valeur indiquant si le MepSystem pour Tuyaux à connecter est similaire..
    ''' </summary>
    ''' <value> true si MepSystem similaire, faux sinon. </value>
    Public ReadOnly Property IsSimilarMepSystem() As Boolean
        Get
            Return m_IsSimilarMepSystem
        End Get
    End Property

    ''' <summary>
    ''' Le diamètre des tuyaux peut être identique
    ''' </summary>
    ''' <value> true si c'est le même diamètre, false sinon. </value>
    Public ReadOnly Property IsSameDiameter() As Boolean
        Get
            Return m_IsSameDiameter
        End Get
    End Property

    ''' <summary>  Invers le point au milieu de la conduite.</summary>
    ''' <param name="InverseDuct">  The inverse duct to set. </param>
    Public Property InverseDuct() As Boolean
        Get
            Return m_InverseDuct
        End Get
        Set(ByVal value As Boolean)
            m_InverseDuct = value
        End Set
    End Property

    ''' <summary> Renvoie le connecteur <see cref="Autodesk.Revit.DB.Connector"/>  </summary>
    ''' <value> Le connecteur duct de démarrage. </value>
    Public ReadOnly Property StartDuctConnectedTo() As Connector
        Get
            Return m_StartDuctConnectedTo
        End Get
    End Property

    ''' <summary> Renvoie le connecteur <see cref="Autodesk.Revit.DB.Connector"/>  </summary>
    ''' <value> Le connecteur duct de fin. </value>
    Public ReadOnly Property EndDuctConnectedTo() As Connector
        Get
            Return m_EndDuctConnectedTo
        End Get
    End Property

    ''' <summary> Renvoie le connecteur <see cref="Autodesk.Revit.DB.Connector"/>  </summary>
    ''' <value> Le connecteur duct de démarrage. </value>
    Public ReadOnly Property StartDuctConnector() As Connector
        Get
            Return m_StartDuctConnector
        End Get
    End Property

    ''' <summary> Renvoie le connecteur <see cref="Autodesk.Revit.DB.Connector"/>  </summary>
    ''' <value> Le connecteur duct de fin. </value>
    Public ReadOnly Property EndDuctConnector() As Connector
        Get
            Return m_EndDuctConnector
        End Get
    End Property

    ''' <summary>
    ''' Obtient une valeur indiquant si les tuyaux sont sur le même niveau
    ''' </summary>
    ''' <value> true si même niveau, false sinon. </value>
    Public ReadOnly Property IsSameLevel() As Boolean
        Get
            Return m_IsSameLevel
        End Get
    End Property

    ''' <summary>   Renvoie le diamètre. </summary>
    ''' <value> Le diamètre de DuctFrom. </value>
    Public ReadOnly Property DiameterFrom() As Double
        Get
            Return m_DiameterFrom
        End Get
    End Property

    ''' <summary>   Renvoie le diamètre. </summary>
    ''' <value> Le diamètre de DuctTo. </value>
    Public ReadOnly Property DiameterTo() As Double
        Get
            Return m_DiameterTo
        End Get
    End Property

    ''' <summary>   Facteur de diamétre pour l'offset . </summary>
    ''' <value> Facteur de diamétre pour l'offset. </value>
    Public Property DiameterFactor() As Double
        Get
            Return m_DiameterFactor
        End Get
        Set(ByVal value As Double)
            m_DiameterFactor = value
        End Set
    End Property

    ''' <summary>   Renvoie Point p00 le point du bas du premier Ductau. </summary>
    ''' <value> Le p00. </value>
    Public ReadOnly Property p00() As XYZ
        Get
            Return m_p00
        End Get
    End Property
    ''' <summary>   Renvoie Point p01 le point du haut du premier Ductau. </summary>
    ''' <value> Le p01. </value>
    Public ReadOnly Property p01() As XYZ
        Get
            Return m_p01
        End Get
    End Property
    ''' <summary>   Renvoie Point p10 le point du bas du deuxiéme Ductau. </summary>
    ''' <value> Le p10. </value>
    Public ReadOnly Property p10() As XYZ
        Get
            Return m_p10
        End Get
    End Property
    ''' <summary>   Renvoie Point p11 le point du haut du deuxiéme Ductau. </summary>
    ''' <value> Le p11. </value>
    Public ReadOnly Property p11() As XYZ
        Get
            Return m_p11
        End Get
    End Property
    ''' <summary>   Renvoie Point p0 le point du bas du premier Ductau. </summary>
    ''' <value> Le p0. </value>
    Public ReadOnly Property p0() As XYZ
        Get
            Return m_p0
        End Get
    End Property
    ''' <summary>   Renvoie Point p1 le point du bas du deuxiéme Ductau. </summary>
    ''' <value> Le p1. </value>
    Public ReadOnly Property p1() As XYZ
        Get
            Return m_p1
        End Get
    End Property
    ''' <summary>   Renvoie Point p2 le point du haut du première Ductau. </summary>
    ''' <value> Le p2. </value>
    Public ReadOnly Property p2() As XYZ
        Get
            Return m_p2
        End Get
    End Property
    ''' <summary>   Renvoie Point p3 le point du haut du deuxiéme Ductau. </summary>
    ''' <value> Le p3. </value>
    Public ReadOnly Property p3() As XYZ
        Get
            Return m_p3
        End Get
    End Property

    ''' <summary>   Renvoie Point q0 le point construction de la nappe sur le bas du  premier Ductau. </summary>
    ''' <value> Le q0. </value>
    Public ReadOnly Property q0() As XYZ
        Get
            Return m_q0
        End Get
    End Property
    ''' <summary>   Renvoie Point q1 le point construction de la nappe sur le bas du  deuxiéme Ductau. </summary>
    ''' <value> Le q1. </value>
    Public ReadOnly Property q1() As XYZ
        Get
            Return m_q1
        End Get
    End Property
    ''' <summary>   Renvoie Point q0 se connecter à la <see cref="Autodesk.Revit.DB.XYZ"/>   point bas du premier Ductau.</summary>
    ''' <value> Le q0. </value>
    Public ReadOnly Property StartRollingDuct() As XYZ
        Get
            Return m_StartRollingDuct
        End Get
    End Property
    ''' <summary>   Renvoie Point q1 se connecter à la <see cref="Autodesk.Revit.DB.XYZ"/>    point bas du deuxiéme Ductau.</summary>
    ''' <value> Le q1. </value>
    Public ReadOnly Property EndRollingDuct() As XYZ
        Get
            Return m_EndRollingDuct
        End Get
    End Property

    ''' <summary>Renvoie ou définit le point  <see cref="Autodesk.Revit.DB.XYZ"/> sélectionné juste.
    '''  sur le premier Ductau.
    ''' </summary>
    ''' <param name="Picked_1">The picked 1 to set. </param>
    Public WriteOnly Property Picked_1() As XYZ
        Set(ByVal value As XYZ)
            m_Picked_1 = value
        End Set
    End Property

    ''' <summary>  Renvoie ou définit le point  <see cref="Autodesk.Revit.DB.XYZ"/> sélectionné juste.
    '''  sur le deuxiéme Ductau. 
    ''' </summary>
    ''' <param name="Picked_2">The picked 2 to set. </param>
    Public WriteOnly Property Picked_2() As XYZ
        Set(ByVal value As XYZ)
            m_Picked_2 = value
        End Set
    End Property
    ''' <summary>   Renvoie le point  <see cref="Autodesk.Revit.DB.XYZ"/>  sélectionner sur le premier Ductau. </summary>
    ''' <value> Le picked point 1. </value>
    Public ReadOnly Property PickedPoint_1() As XYZ
        Get
            Return m_PickedPoint_1
        End Get
    End Property
    ''' <summary>   Renvoie le point  <see cref="Autodesk.Revit.DB.XYZ"/>  sélectionner sur le deuxiéme Ductau. </summary>
    ''' <value> Le picked point 2. </value>
    Public ReadOnly Property PickedPoint_2() As XYZ
        Get
            Return m_PickedPoint_2
        End Get
    End Property

    ''' <summary>   Renvoie le Point  <see cref="Autodesk.Revit.DB.XYZ"/>  construction au milieu de l'espace de la nappe. </summary>
    ''' <value> Le MiddlePoint. </value>
    Public ReadOnly Property MiddlePoint() As XYZ
        Get
            Return m_MiddlePoint
        End Get
    End Property

    ''' <summary>   Renvoie le vecteur de q0 vers q1. </summary>
    ''' <value> Le V. </value>
    Public ReadOnly Property V() As XYZ
        Get
            Return m_v
        End Get
    End Property
    ''' <summary>   Renvoie le vecteur <see cref="Autodesk.Revit.DB.XYZ"/> du premier Ductau . </summary>
    ''' <value> Le vecteur v. </value>
    Public ReadOnly Property v0() As XYZ
        Get
            Return m_v0
        End Get
    End Property
    ''' <summary>   Renvoie le vecteur le <see cref="Autodesk.Revit.DB.XYZ"/> du deuxiéme Ductau . </summary>
    ''' <value> Le vecteur v1. </value>
    Public ReadOnly Property v1() As XYZ
        Get
            Return m_v1
        End Get
    End Property
    ''' <summary>   Renvoie le vecteur de q0 vers q1. </summary>
    ''' <value> Le V2. </value>
    Public ReadOnly Property v2() As XYZ
        Get
            Return m_v2
        End Get
    End Property

    ''' <summary>   Obtient une valeur indiquant si les tuyaux sont parallèles. </summary>
    ''' <value> true si les tuyaux si ils sont parallèles, false sinon. </value>
    Public ReadOnly Property IsParallel() As Boolean
        Get
            Return m_IsParallel
        End Get
    End Property
    ''' <summary>   Obtient une valeur indiquant si les tuyaux si ils sont perpendiculaires. </summary>
    ''' <value> true si les tuyaux si ils sont perpendiculaires, false sinon. </value>
    Public ReadOnly Property IsPerpendicular() As Boolean
        Get
            Return m_IsPerpendicular
        End Get
    End Property
    ''' <summary>   Obtient une valeur indiquant si les tuyaux sont en lignes. </summary>
    ''' <value> true si les tuyaux sont straight ducts, false sinon. </value>
    Public ReadOnly Property IsStraightDucts() As Boolean
        Get
            Return m_IsStraightDucts
        End Get
    End Property

    ''' <summary>   Obtient une valeur indiquant si les tuyaux sont colinear..</summary>
    ''' <value> true si les tuyaux sont colinéaires, false sinon. </value>
    Public ReadOnly Property IsColinear() As Boolean
        Get
            Return m_IsColinear
        End Get
    End Property

    ''' <summary>   Renvoie l'angle de parallèlisme. </summary>
    ''' <value> Le AngleDucts. </value>
    Public ReadOnly Property AngleDucts() As Double
        Get
            Return m_AngleDucts
        End Get
    End Property
    ''' <summary>   Angle_1 est un angle obligatoire compris entre 30 et 60 degrées, doit être 45° par défaut</summary>
    ''' <value> The angle 1. </value>
    Public Property Angle_1() As Double
        Get
            Return m_Angle_1
        End Get
        Set(ByVal value As Double)
            m_Angle_1 = value
        End Set
    End Property
    ''' <summary>   Angle_2 est un angle dans le cas de "ZeroPlacement" est explicitement compris entre 30 et 60 degrées.</summary>
    ''' <value> The angle 2. </value>
    Public Property Angle_2() As Double
        Get
            Return m_Angle_2
        End Get
        Set(ByVal value As Double)
            m_Angle_2 = value
        End Set
    End Property

    ''' <summary>   Renvoie la distance d'un Ductau en vers l'autre. </summary>
    ''' <value> The distance across. </value>
    Public ReadOnly Property DistanceAcross() As Double
        Get
            Return m_DistanceAcross
        End Get
    End Property

    ''' <summary>   Renvoie la distance Perpendiculaire entre les deux lignes centre des Ductaux. </summary>
    ''' <value> La distance along. </value>
    Public ReadOnly Property DistanceAlong() As Double
        Get
            Return m_DistanceAlong
        End Get
    End Property

    ''' <summary>   Retourne la longueur de la nappe a 45°. </summary>
    ''' <value> The length of the space. </value>
    Public ReadOnly Property LengthOfSpace() As Double
        Get
            Return m_LengthOfSpace
        End Get
    End Property
    ''' <summary>   Renvoie ou définit la longueur de la nappe. </summary>
    ''' <value> Length of the space of rolling. </value>
    Public Property SpaceOfRolling() As Double
        Get
            Return m_SpaceOfRolling
        End Get
        Set(ByVal value As Double)
            m_SpaceOfRolling = value
        End Set
    End Property

    ''' <summary>   Evaluations décallages .  </summary>
    ''' <value> true si l'offset, false sinon. </value>
    Public Property IsOffset() As Boolean
        Get
            Return m_IsOffset
        End Get
        Set(ByVal value As Boolean)
            m_IsOffset = value
        End Set
    End Property

    ''' <summary>   Renvoie ou définit <see cref=" CsRollingEnumerators.RollingTypePlacement "/> </summary>
    ''' <value> The type of the position. </value>
    Public Property TypePlacement() As CsRollingEnumerators.RollingTypePlacement
        Get
            Return m_TypePlacement
        End Get
        Set(ByVal value As CsRollingEnumerators.RollingTypePlacement)
            m_TypePlacement = value
        End Set
    End Property

    ''' <summary>   Renvoie ou définit <see cref=" CsRollingEnumerators.TypeRolling"/> </summary>
    ''' <value> The type rolling. </value>
    Public Property TypeRolling() As CsRollingEnumerators.TypeRolling
        Get
            Return m_TypeRolling
        End Get
        Set(ByVal value As CsRollingEnumerators.TypeRolling)
            m_TypeRolling = value
        End Set
    End Property

    ''' <summary>   Renvoie ou définit les contrôles à effectuer.</summary>
    ''' <value> The Must control. </value>
    Public Property MustControl() As CsRollingEnumerators.MustControl
        Get
            Return m_MustControl
        End Get
        Set(ByVal value As CsRollingEnumerators.MustControl)
            m_MustControl = value
        End Set
    End Property

    ''' <summary>   Obtient une valeur indiquant si la condition pour poursuivre la création. </summary>
    ''' <value> true si la condition de poursuivre la création, false sinon. </value>
    Public ReadOnly Property AsConditionForContinue() As Boolean
        Get
            Return m_AsConditionForContinue
        End Get
    End Property

    ''' <summary>   Obtient le MepSystemTypeId . </summary>
    ''' <value> The MepSystemTypeId. </value>
    Public ReadOnly Property MepSystemTypeId() As ElementId
        Get
            Return m_MepSystemTypeId
        End Get
    End Property

    ''' <summary>  Obtient le nom MepSystem . </summary>
    ''' <value> The MEP System Name. </value>
    Public ReadOnly Property MepSystemName() As String
        Get
            Return m_MepSystemName
        End Get
    End Property
    ''' <summary>  Obtient un message de condition pour poursuivre la création. </summary>
    ''' <value> The message. </value>
    Public ReadOnly Property Message() As String
        Get
            Return m_Message
        End Get
    End Property

    ' Inverse la direction du Ductau
    Private Function InverseDuctDirection() As Boolean

        ' Projects p11 onto the axis of duct From. With p00 at (0,0,0), v0 = (10,0,0) and p11
        ' at (4,3,0), v012 has length 5, the cosine is 0.8, LengthTo is 4 and p4 lands at
        ' (4,0,0). If p11 equals p00, the zero length makes the cosine NaN.
        Dim v012 As XYZ = m_p11 - m_p00
        Dim Cosine As Double = v0.DotProduct(v012) / (v0.GetLength() * v012.GetLength())
        Dim a = v0.AngleTo(m_p11 - m_p00)
        Dim LengthTo As Double = v012.GetLength() * Cosine
        CsConvertUnitUtils.ConvertValueFromInternalUnits(LengthTo, UnitDisplayType.Millimeters)
        Dim p4 As XYZ = m_p00 + LengthTo * v0.Normalize()
        CsGeometrieUtils.PointToString(p4, UnitDisplayType.Millimeters)
        Dim d0 As Double = (m_Picked_1 - p00).DotProduct(v0.Normalize())
        ' The pick is projected onto the axis. With p00 at the origin and v0 along X, a pick at
        ' (3,4,0) gives (3,0,0).
        m_PickedPoint_1 = p00 + d0 * v0.Normalize()
        CsGeometrieUtils.PointToString(m_PickedPoint_1, UnitDisplayType.Millimeters)
        ' True when the foot p4 does not lie ahead of the picked point along v0. Duct From is
        ' then walked from its other end.
        Return Not CsGeometrieUtils.IsSameDirection(v0, p4 - m_PickedPoint_1)
    End Function

    ''' <summary>   Effectue des calculs géométriques de Ductau. </summary>
    Public Sub CalculeGeometric()
        ' Picked_1 and Picked_2 must be set before this runs, and so must TypePlacement,
        ' because the inversion test and the choice of V depend on them. Run this before
        ' CalculRolling, which reads its results.
        Dim Ducta As Curve = JtElementExtensionMethods.GetCurve(DuctFrom)
        Dim Ductb As Curve = JtElementExtensionMethods.GetCurve(DuctTo)
        ' les points de courbes. Ductau 1 ou from
        m_p00 = Ducta.GetEndPoint(0)
        m_p01 = Ducta.GetEndPoint(1)
        ' les points de courbes. Ductau 2 ou To
        m_p10 = Ductb.GetEndPoint(0)
        m_p11 = Ductb.GetEndPoint(1)
        ' les vecteurs de courbes . Ductau 1 ou from
        m_v0 = m_p01 - m_p00
        ' les vecteurs de courbes . Ductau 2 ou To
        m_v1 = m_p11 - m_p10


        '### Test pour inverser la direction de VEnter
        InverseDuct = InverseDuctDirection()
        ' The test above read m_p00 and m_v0 in curve order, so it has to run before this
        ' swap. Only duct From is reversed here; p10, p11 and v1 keep curve order.
        If InverseDuct Then
            m_p00 = Ducta.GetEndPoint(1)
            m_p01 = Ducta.GetEndPoint(0)
            m_v0 = m_p01 - m_p00

        End If


        ' angle des Ductaux
        m_AngleDucts = CsGeometrieUtils.AngleVectors(v0, v1, True)


        ' Le Sens de Ductau on utilise cette methode pour obtenir les angles
        m_StartDuctConnector = CsConnectorUtils.GetDuctConnector(DuctFrom, m_p00)
        ' Both connectors are looked up after the possible swap, so they sit at the final p00
        ' and p01.
        m_EndDuctConnector = CsConnectorUtils.GetDuctConnector(DuctFrom, m_p01)
        m_StartDuctConnectedTo = CsConnectorUtils.GetChildConnector(m_StartDuctConnector)
        m_EndDuctConnectedTo = CsConnectorUtils.GetChildConnector(m_EndDuctConnector)


        ' Déterminer les controles sur le p0 et p1   
        ' On determine plus proche point du Ductau2
        Dim DistanceFromDuctFromToToStartPoint As Double
        Dim DistanceFromDuctFromToToEndPoint As Double
        Select Case m_TypeRollingElement


            Case CsRollingEnumerators.RollingTypeElement.RollingTypeElement_TangentOrTangentLine

                ' GetPoint_p1 measures from Me.p0, so p0 must be assigned before it.
                m_p0 = GetPoint_p0()
                m_p1 = GetPoint_p1()
                ' Condition du comparaison
                m_p2 = If(m_p10.DistanceTo(m_p0) < m_p11.DistanceTo(m_p0), m_p10, m_p11)
                ' In this case p3 holds no duct point and stays at the origin.
                m_p3 = New XYZ(0, 0, 0)

            Case CsRollingEnumerators.RollingTypeElement.RollingTypeElement_Offset

                ' In the Offset case, p0 and p3 are the two ends of duct From after the
                ' possible swap.
                m_p0 = m_p00
                m_p1 = GetPoint_p1()
                m_p2 = If(m_p10.DistanceTo(m_p0) < m_p11.DistanceTo(m_p0), m_p10, m_p11)
                m_p3 = m_p01

        End Select

        CsGeometrieUtils.PointToString(m_p0, UnitDisplayType.Millimeters)
        CsGeometrieUtils.PointToString(m_p1, UnitDisplayType.Millimeters)
        CsGeometrieUtils.PointToString(m_p2, UnitDisplayType.Millimeters)
        CsGeometrieUtils.PointToString(m_p3, UnitDisplayType.Millimeters)


        ' Vecteur de direction . Ductau 2
        Select Case m_TypeRollingElement

            Case CsRollingEnumerators.RollingTypeElement.RollingTypeElement_TangentOrTangentLine

                Select Case m_TypePlacement

                    Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_ZeroPlacement

                        m_v = m_p1 - m_p0

                    Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_MiddlePlacement

                        m_v = m_p2 - m_p0
                End Select

            Case CsRollingEnumerators.RollingTypeElement.RollingTypeElement_Offset
                m_v = m_p2 - m_p0
        End Select


        ' Le mieux dans ce cas ou on peut avoir plusieurs possibilitées que le progrès effectue cette tache

        DistanceFromDuctFromToToStartPoint = (m_Picked_1 - Me.p00).DotProduct(Me.v0.Normalize)
        m_PickedPoint_1 = Me.p00 + DistanceFromDuctFromToToStartPoint * Me.v0.Normalize
        CsGeometrieUtils.PointToString(m_PickedPoint_1, UnitDisplayType.Millimeters)

        DistanceFromDuctFromToToEndPoint = (m_Picked_2 - Me.p10).DotProduct(Me.v1.Normalize)
        m_PickedPoint_2 = Me.p10 + DistanceFromDuctFromToToEndPoint * Me.v1.Normalize
        CsGeometrieUtils.PointToString(m_PickedPoint_2, UnitDisplayType.Millimeters)

        ' les Ductaux aligné 
        m_IsStraightDucts = TypeOf Ducta Is Line And TypeOf Ductb Is Line

        ' les Ductaux Parallèle 
        m_IsParallel = v0.CrossProduct(v1).IsZeroLength

        ' les Ductaux perpendiculaires 
        m_IsPerpendicular = CsGeometrieUtils.IsPerpendicular(v0, v1)

        ' les Ductaux colinears
        m_IsColinear = Me.V.CrossProduct(v0).IsZeroLength

        ' MepsSystem
        m_IsSimilarMepSystem = Me.IsEqualMepSystem()

        ' Niveau de Ductau
        m_IsSameLevel = m_LevelDuctFrom.Id.IntegerValue.Equals(m_LevelDuctTo.Id.IntegerValue)

        ' m_IsSameDiameter is recomputed for both the TangentOrTangentLine and Offset element
        ' types. If the MustControl_SameDiameter flag is set and the diameters differ, a
        ' diameter line is added to the message.
        If m_TypeRollingElement = CsRollingEnumerators.RollingTypeElement.RollingTypeElement_TangentOrTangentLine OrElse m_TypeRollingElement = CsRollingEnumerators.RollingTypeElement.RollingTypeElement_Offset Then


            '' Les deux tuyaux sont de même diamétre 
            m_IsSameDiameter = CsGeometrieUtils.IsEqual(m_DiameterTo, m_DiameterFrom)


        End If

        ' Ducts on one line have no offset.
        m_IsOffset = Not m_IsColinear


        ' le continu condition
        m_AsConditionForContinue = ConditionForContinue()
    End Sub

    ' Génère le calcul de la nappe en fonction de la longeur de la nappe
    Private Function CalculeRolling(ByVal v As XYZ, ByVal v0 As XYZ, ByVal v1 As XYZ) As Boolean
        ' On an exception the message holds the exception text, the result is False, and
        ' fields assigned before the failure keep their new values.
        CalculeRolling = False
        Try
            ' Vecteur perpendiculaire à v et v0 
            Dim vp As XYZ = v0.CrossProduct(v).CrossProduct(v0)
            ' (v0 × v) × v0 keeps only the part of v that runs across duct From. vp therefore
            ' points straight from the axis of duct From toward the end of v.
            vp = vp.Normalize
            CsGeometrieUtils.PointToString(vp, UnitDisplayType.Millimeters)
            '''''''''''' Le Offset '''''''''''''
            ' Distance between  the axis of ducts
            m_DistanceAcross = Math.Abs(v.DotProduct(vp))
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAcross, UnitDisplayType.Millimeters)
            ' programmes des Ductau se crois pas 
            m_IsOffset = m_DistanceAcross > 0
            ' La distance les points de Les projection des axes avec la direction perpendiculaire a v
            m_DistanceAlong = Math.Abs(v.DotProduct(v1.Normalize))

            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAlong, UnitDisplayType.Millimeters)
            ' La longueur de la nappe donnée par  l'utilisateur
            Dim AngleInRadian As Double = CsConvertUnitUtils.ConvertDegreeToRadian(Angle_1)
            ' Angle_1 is in degrees and was stored by CalculRolling before this call. At 45°
            ' with DistanceAcross 300, the rolling length is about 424.26 and LengthOfSpace is
            ' 300. An angle of 0 gives infinite lengths rather than an exception, so the Catch
            ' does not see it.
            m_LengthOfRolling = m_DistanceAcross / Math.Sin(AngleInRadian)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_LengthOfRolling, UnitDisplayType.Millimeters)
            ' La longeur d'espace suivant angle de nappe donner par l'utilisateur
            m_LengthOfSpace = m_DistanceAcross / Math.Tan(AngleInRadian)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(LengthOfSpace, UnitDisplayType.Millimeters)
            Dim L = m_LengthOfSpace

            ' DistanceAlong is the length of v measured along duct To. NewDistance is half of
            ' what remains after the slanted part: with DistanceAlong 1000 and LengthOfSpace
            ' 300, each straight lead is 350. q0 and q1 then end up exactly LengthOfSpace
            ' apart along the axis.
            Dim NewDistance As Double = (Me.DistanceAlong - Me.m_LengthOfSpace) / 2

            ' v1 is turned to point the same way as v. q0 then moves from p0 toward p1, and q1
            ' moves back from p1.
            If v1.DotProduct(v) < 0 Then
                v1 = v1.Negate()
                m_Inverse = True
            End If

            ' le point de construction q0 sur le premier Ductau 
            m_q0 = m_p0 + NewDistance * v1.Normalize
            CsGeometrieUtils.PointToString(m_q0, UnitDisplayType.Millimeters)
            m_StartRollingDuct = m_q0

            ' le point de construction q1  sur le deuxiéme Ductau
            m_q1 = m_p1 - NewDistance * v1.Normalize
            CsGeometrieUtils.PointToString(m_q1, UnitDisplayType.Millimeters)
            m_EndRollingDuct = m_q1

            '' Le vecteur des deux points q0 à q1
            m_v2 = m_q1 - m_q0
            ' La longueur de la nappe on utilise cette fonction pour mesurer la longueur de la nappe
            m_SpaceOfRolling = Me.q0.DistanceTo(Me.q1)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_SpaceOfRolling, UnitDisplayType.Millimeters)
            CalculeRolling = True
        Catch exception As Exception
            m_Message = exception.Message
        End Try
    End Function

    ' Génère le calcul de la nappe à l'angle de la nappe 
    Private Function CalculeRolling(ByVal v As XYZ, ByVal v0 As XYZ, ByVal AngleRollingInDregree As Double) As Boolean
        ' Same failure rule as the other overload: the message gets the exception text, the
        ' result is False, and fields already assigned keep their values.
        CalculeRolling = False
        Try
            ' v0 is turned toward v so the angle below stays between 0 and 90°, which keeps
            ' its sine and tangent non-negative.
            If v0.DotProduct(v) < 0 Then
                v0 = v0.Negate()
                m_Inverse = True
            End If
            ' With |v| 500 at an angle whose sine is 0.6, DistanceAcross is 300 and the along
            ' distance is 400. If v runs along v0 the angle is 0, and the along distance
            ' becomes 0/0, which is NaN.
            Dim Angle As Double = v0.AngleTo(v)
            CsConvertUnitUtils.ConvertRadianToDegrees(Angle)
            ' Distance between  the axis of ducts
            m_DistanceAcross = v.GetLength * Math.Sin(Angle)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_DistanceAcross, UnitDisplayType.Millimeters)

            ' on peut mesurer la longueur d'espace sur la courbe moulure 
            Dim DistanceAlong As Double = m_DistanceAcross / Math.Tan(Angle)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(DistanceAlong, UnitDisplayType.Millimeters)
            'La longeur d'espace suivant angle de nappe à definir par utilisateur
            Dim LengthOfSpace As Double = m_DistanceAcross / Math.Tan(CsConvertUnitUtils.ConvertDegreeToRadian(AngleRollingInDregree))
            CsConvertUnitUtils.ConvertValueFromInternalUnits(LengthOfSpace, UnitDisplayType.Millimeters)
            ' The straight lead before the slant. With along 400 and a 45° roll, LengthOfSpace
            ' is 300 and q0 sits 100 from p0. This overload keeps DistanceAlong and
            ' LengthOfSpace in locals and never updates m_DistanceAlong or m_LengthOfSpace.
            Dim DistanceOfDuct As Double = DistanceAlong - LengthOfSpace
            CsConvertUnitUtils.ConvertValueFromInternalUnits(DistanceOfDuct, UnitDisplayType.Millimeters)
            ' point de construction q0 sur le premier Ductau 
            m_q0 = m_p0 + DistanceOfDuct * v0.Normalize
            CsGeometrieUtils.PointToString(m_q0, UnitDisplayType.Millimeters)
            m_StartRollingDuct = m_q0

            ' le point de construction q1  sur le deuxiéme Ductau
            Select Case m_TypeRolling

                Case CsRollingEnumerators.TypeRolling.TypeRolling_TangentOrTangentLine

                    ' Equals m_p0 + v, so q1 lands on the duct To point that v was built
                    ' toward in CalculeGeometric.
                    m_q1 = m_p0 + v.GetLength * v.Normalize

                Case CsRollingEnumerators.TypeRolling.TypeRolling_Offset

                    Select Case TypePlacement

                        Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_ZeroPlacement
                            m_q1 = m_p0 + v.GetLength * v.Normalize

                        Case CsRollingEnumerators.RollingTypePlacement.RollingTypePlacement_MiddlePlacement
                            ' Reads m_q0, which was set just above, and m_Angle_2, which
                            ' CalculRolling stored from EndAngle.
                            m_q1 = GetNappeTool_q1(m_Angle_2)

                    End Select

            End Select

            CsGeometrieUtils.PointToString(m_q1, UnitDisplayType.Millimeters)
            m_EndRollingDuct = m_q1
            ' le vecteur des deux points q0 à q1
            m_v2 = m_q1 - m_q0
            ' La longueur de la nappe on utilise cette fonction pour mesurer la longueur de la nappe
            m_SpaceOfRolling = Me.q0.DistanceTo(Me.q1)
            CsConvertUnitUtils.ConvertValueFromInternalUnits(m_SpaceOfRolling, UnitDisplayType.Millimeters)
            CalculeRolling = True
        Catch exception As Exception
            m_Message = exception.Message

        End Try
    End Function

    ' Génère le continu Condition
    Private Function ConditionForContinue() As Boolean
        ' Each enabled check that fails appends a line, and the result is True only when
        ' nothing was appended. The text is overwritten on every call, and again by a failing
        ' CalculeRolling.
        m_Message = "Attendu :"
        ' Only Line curves count as straight, so an arc duct fails this check.
        If CBool(m_MustControl And CsRollingEnumerators.MustControl.MustControl_StraightDucts) AndAlso (Not m_IsStraightDucts) Then
            m_Message += vbCrLf & "Tuyaux droit !..."
        End If
        If CBool(m_MustControl And CsRollingEnumerators.MustControl.MustControl_SimilarMepSystem) AndAlso (Not Me.IsSimilarMepSystem) Then
            m_Message += vbCrLf & "MepSystem Tuyaux similaires !..."
        End If
        If CBool(m_MustControl And CsRollingEnumerators.MustControl.MustControl_SameLevel) AndAlso (Not Me.IsSameLevel) Then
            m_Message += vbCrLf & "Tuyaux sur même niveau !..."
        End If
        If CBool(m_MustControl And CsRollingEnumerators.MustControl.MustControl_SameDiameter) AndAlso (Not m_IsSameDiameter) Then
            m_Message += vbCrLf & "Tuyaux de même diamètre !..."
        End If
        ' m_IsParallel comes from crossing the raw, unnormalised vectors, so ducts pointing in
        ' opposite directions also pass.
        If CBool(m_MustControl And CsRollingEnumerators.MustControl.MustControl_Parallel) AndAlso (Not m_IsParallel) Then
            m_Message += vbCrLf & "Tuyaux parallèles !..."
        End If
        If CBool(m_MustControl And CsRollingEnumerators.MustControl.MustControl_Perpendicular) AndAlso (Not m_IsPerpendicular) Then
            m_Message += vbCrLf & "Tuyaux perpendiculaires !..."
        End If
        ' From CalculeGeometric, m_IsOffset is False only for ducts on one line.
        If CBool(m_MustControl And CsRollingEnumerators.MustControl.MustControl_Offset) AndAlso (Not m_IsOffset) Then
            m_Message += vbCrLf & "Tuyaux décalés !..."
        End If

        Return (m_Message = "Attendu :")
    End Function


    ' Détection du point p0 , p1 , p2 et p3 de la nappe suivant la premiére analyse preliminaire 
    Private Function GetPoint_p0() As XYZ
        ' Returns the end of duct From farther from p10. If p00 is 2 from p10 and p01 is 7,
        ' p01 is chosen. A tie within IsEqual returns p00.
        Dim p00_p10 As Double = p00.DistanceTo(p10)
        Dim p01_p10 As Double = p01.DistanceTo(p10)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(p00_p10, UnitDisplayType.Millimeters)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(p01_p10, UnitDisplayType.Millimeters)

        If CsGeometrieUtils.IsEqual(p00_p10, p01_p10) Then
            Return p00
        End If

        Return If(p00_p10 > p01_p10, p00, p01)
    End Function

    ''' <summary>
    ''' Returns the end of duct To farther from p0. A tie returns p10.
    ''' </summary>
    Private Function GetPoint_p1() As XYZ
        Dim p10_p00 As Double = p10.DistanceTo(Me.p0)
        Dim p11_p00 As Double = p11.DistanceTo(Me.p0)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(p10_p00, UnitDisplayType.Millimeters)
        CsConvertUnitUtils.ConvertValueFromInternalUnits(p11_p00, UnitDisplayType.Millimeters)
        If CsGeometrieUtils.IsEqual(p10_p00, p11_p00) Then
            Return p10
        End If

        Return If(p10_p00 > p11_p00, p10, p11)
    End Function


    ' Retourne une nappe
    Private Function GetNappeTool_q1(ByVal AngleOf As Double) As XYZ
        Dim Ducta As Curve = JtElementExtensionMethods.GetCurve(DuctFrom)
        Dim Ductb As Curve = JtElementExtensionMethods.GetCurve(DuctTo)

        Dim P_FromFamilyToConnect As XYZ

        ' Le premier Ductau ConnectorTo
        Dim ductConnectorTo As Connector = CType(DuctFrom, MEPCurve).ConnectorManager.Lookup(1)
        CsGeometrieUtils.PointToString(m_p2, UnitDisplayType.Millimeters)
        CsGeometrieUtils.PointToString(m_q0, UnitDisplayType.Millimeters)

        ' Le vecteur du premier Ductau
        Dim VFrom As XYZ = GetVectorDuctFrom()
        ' Le vecteur du deuxiéme Ductau
        Dim VTo As XYZ = GetVectorDuctTo()


        CsGeometrieUtils.IsPerpendicular(VTo, p01 - p00)
        Dim AngleDuctFrom As Double = VFrom.AngleTo(VTo)
        Dim AngleInNapp3 As Double = VTo.AngleOnPlaneTo(ductConnectorTo.CoordinateSystem.BasisX, ductConnectorTo.CoordinateSystem.BasisZ)
        Dim AngleBetweenSpacex As Double = ductConnectorTo.CoordinateSystem.BasisX.AngleTo(VTo)

        ''''*****'''''''
        CsConvertUnitUtils.ConvertRadianToDegrees(AngleDuctFrom)
        CsConvertUnitUtils.ConvertRadianToDegrees(AngleInNapp3)
        CsConvertUnitUtils.ConvertRadianToDegrees(AngleBetweenSpacex)
        ''''*****'''''''

        Dim Distance_q0_q1 As Double = VFrom.GetLength * Math.Sin(AngleDuctFrom)

        ' Distance_q0_q1 is the perpendicular distance from q0 to the axis of duct To.
        ' LongeurNappe divides it by sin(AngleOf): 300 at 30° gives 600.
        Dim LongeurNappeTangente = Distance_q0_q1 / Math.Tan(CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf))
        Dim LongeurNappe = Distance_q0_q1 / Math.Sin(CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf))
        ' Le point q1
        Dim NPoint_q1 As XYZ = m_q0 + LongeurNappe * VTo.Normalize
        CsGeometrieUtils.PointToString(NPoint_q1, UnitDisplayType.Millimeters)
        'transformer NPoint à la position de q1

        Dim Transform_q1 As Transform = Transform.CreateRotationAtPoint(p01 - p00, CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf) * -1, m_q0)

        ' The rolling length is laid along duct To, then turned about duct From's direction
        ' through q0 by AngleOf in the negative sense.
        P_FromFamilyToConnect = Transform_q1.OfPoint(NPoint_q1)

        CsGeometrieUtils.PointToString(P_FromFamilyToConnect, UnitDisplayType.Millimeters)
        ' If the turned point is not on a line parallel to duct To through p11, the opposite
        ' sense is used. That second result is returned without a further check.
        If Not CsGeometrieUtils.IsParallel(VTo, p11 - P_FromFamilyToConnect) Then

            Transform_q1 = Transform.CreateRotationAtPoint(p01 - p00, CsConvertUnitUtils.ConvertDegreeToRadian(AngleOf), m_q0)
            P_FromFamilyToConnect = Transform_q1.OfPoint(NPoint_q1)
            CsGeometrieUtils.PointToString(P_FromFamilyToConnect, UnitDisplayType.Millimeters)

        End If

        Return P_FromFamilyToConnect
    End Function

    ' Retourne le vecteur de direction du deuxiéme Ductau 
    Private Function GetVectorDuctTo() As XYZ
        ' Gives the direction of duct To from its end nearer q0 to its far end. On a tie it is
        ' p11 - p10.
        If (m_q0.DistanceTo(Me.p10) > m_q0.DistanceTo(Me.p11)) Then
            Return p10 - p11
        End If
        Return p11 - p10
    End Function
    ' Retourne le vecteur de direction du premier Ductau 
    Private Function GetVectorDuctFrom() As XYZ
        ' Runs from q0 to the end of duct To farther from q0. On a tie it ends at p11.
        If (m_q0.DistanceTo(Me.p10) > m_q0.DistanceTo(Me.p11)) Then
            Return p10 - m_q0
        End If
        Return p11 - m_q0
    End Function


#Region "Rotate Point "

    'Transform_RotatePoint
    Private Function TransformPoint(ByVal point As XYZ, ByVal transform As Transform) As XYZ
        ' literally just apply the transform given an xyz point, to come up with the new location
        Dim x As Double = point.X
        Dim y As Double = point.Y
        Dim z As Double = point.Z

        Dim basisX As XYZ = transform.Basis(0)
        Dim basisY As XYZ = transform.Basis(1)
        Dim basisZ As XYZ = transform.Basis(2)
        Dim origin As XYZ = transform.Origin

        ' With an identity basis and origin (1,2,3), the point (1,0,0) maps to (2,2,3).
        Dim newX As Double = (x * basisX.X) + (y * basisY.X) + (z * basisZ.X) + origin.X
        Dim newY As Double = (x * basisX.Y) + (y * basisY.Y) + (z * basisZ.Y) + origin.Y
        Dim newZ As Double = (x * basisX.Z) + (y * basisY.Z) + (z * basisZ.Z) + origin.Z

        Return New XYZ(newX, newY, newZ)
    End Function

    ' RotatePoint
    Private Function RotatePoint(ByVal Axis As XYZ, ByVal PointOfRotation As XYZ, ByVal LengthTo As Double, ByVal RotationAngle As Double) As XYZ
        ' Starts LengthTo along global X from PointOfRotation, then turns that point about
        ' Axis through PointOfRotation. RotationAngle is in radians: with Axis Z, LengthTo 2
        ' and π/2, the result is PointOfRotation + (0,2,0).
        Dim p1 As XYZ = PointOfRotation + (LengthTo * XYZ.BasisX)
        Return Transform.CreateRotationAtPoint(Axis, RotationAngle, PointOfRotation).OfPoint(p1)
    End Function
#End Region

    ' Retourne l'identifiant de niveau <see cref="Autodesk.Revit.DB.ElementId"/> .
    Private Function GetLevelId(ByVal eDuct As Mechanical.Duct) As ElementId
        Dim levelId As ElementId = eDuct.LevelId
        ' -1 is the invalid id, seen on a duct without a LevelId. The level then comes from
        ' the start level parameter.
        If (eDuct.LevelId.Value() = -1) Then
            levelId = eDuct.Parameter(BuiltInParameter.RBS_START_LEVEL_PARAM).AsElementId
        End If

        Return levelId
    End Function

    ' Est un MapSystem égal.
    Private Function IsEqualMepSystem() As Boolean
        ' System types are compared, not system instances, so two separate systems of one type
        ' count as similar. MepSystemTypeId and MepSystemName come from duct From even when
        ' duct To has no system. If duct From has no system, they stay Nothing and the result
        ' is False.
        IsEqualMepSystem = False
        If DuctFrom.MEPSystem IsNot Nothing Then
            m_MepSystemTypeId = DuctFrom.MEPSystem.GetTypeId()
            m_MepSystemName = DuctFrom.MEPSystem.Name
            If DuctTo.MEPSystem IsNot Nothing Then

                IsEqualMepSystem = (DuctTo.MEPSystem.GetTypeId.IntegerValue.Equals(Me.MepSystemTypeId.IntegerValue))
            End If
        End If

    End Function

    ' Les Connecteurs sont sur la même ligne 
    Public Function ConnectorsIsColinears(ByVal FittingConnector As Connector, _
ByVal DuctConnector As Connector) As Boolean

        ' The Z axis of a connector's coordinate system is the direction the connector faces.
        ' These checks therefore compare facing directions.
        Dim c_basisZ As XYZ = FittingConnector.CoordinateSystem.BasisZ
        Dim cCompare_basisZ As XYZ = DuctConnector.CoordinateSystem.BasisZ
        Return CsGeometrieUtils.IsCollinear(c_basisZ, cCompare_basisZ)

    End Function

    ' Les Connecteurs sont perpendiculaires 
    Public Function ConnectorsIsPerpendicular(ByVal FittingConnector As Connector, _
ByVal DuctConnector As Connector) As Boolean

        Dim c_basisZ As XYZ = FittingConnector.CoordinateSystem.BasisZ
        Dim cCompare_basisZ As XYZ = DuctConnector.CoordinateSystem.BasisZ
        Return CsGeometrieUtils.IsPerpendicular(c_basisZ, cCompare_basisZ)

    End Function


    ' Les Connecteurs sont de lamême direction 
    Public Function ConnectorsIsSameDirection(ByVal FittingConnector As Connector, _
ByVal DuctConnector As Connector) As Boolean

        Dim c_basisZ As XYZ = FittingConnector.CoordinateSystem.BasisZ
        Dim cCompare_basisZ As XYZ = DuctConnector.CoordinateSystem.BasisZ
        Return CsGeometrieUtils.IsSameDirection(c_basisZ, cCompare_basisZ)
    End Function


End Class
