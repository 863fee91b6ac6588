' Form that gathers up to three XYZ points, prefilling its numeric fields from per-user registry
' strings and saving them back on OK. The caller sets NbPoints before the form loads, because Load
' uses it to enable only the first NbPoints point groups. On OK the field values go through
' PointCmToFeet into Point_1 to Point_3, while the registry keeps the raw field values. Cancel
' closes without filling the points.
Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Gravity.WIN.Common.RegistreUtils

Public Class CFCoordinateXYZ

    Private m_FormLoaded As Boolean
    Private m_NbPoints As Integer
    Private m_Point_1 As XYZ
    Private m_Point_2 As XYZ
    Private m_Point_3 As XYZ
    Private m_AddinVersion As String

    ''' <summary>
    ''' AddinVersion selects the registry location for every stored point, so it must be set before
    ''' the form loads.
    ''' </summary>
    Public Sub New(ByVal AddinVersion As String)
        m_AddinVersion = AddinVersion
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

    Public Property AddInVersion As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal value As String)
            m_AddinVersion = value
        End Set
    End Property

    Public ReadOnly Property Point_1() As XYZ
        Get
            Return m_Point_1
        End Get
    End Property

    Public ReadOnly Property Point_2() As XYZ
        Get
            Return m_Point_2
        End Get
    End Property

    Public ReadOnly Property Point_3() As XYZ
        Get
            Return m_Point_3
        End Get
    End Property

    ''' <summary>
    ''' Only Form_Load reads this value, so changing it after the form is shown does not change
    ''' which groups are enabled.
    ''' </summary>
    Public Property NbPoints() As Integer
        Get
            Return m_NbPoints
        End Get
        Set(ByVal value As Integer)
            m_NbPoints = value
        End Set
    End Property

    ''' <summary>
    ''' Each point is saved as "X,Y,Z" using invariant culture, so a decimal comma cannot clash with
    ''' the separator; for example 12.5, 0, 3 is stored as "12.5,0,3". All three points are saved,
    ''' even when their groups are disabled.
    ''' </summary>
    Private Sub SetRegValues()
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ELEMENTALIGN", "Point 1", CDbl(Chp_Pt1_X.Value).ToString(inv) & "," & CDbl(Chp_Pt1_Y.Value).ToString(inv) & "," & CDbl(Chp_Pt1_Z.Value).ToString(inv), False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ELEMENTALIGN", "Point 2", CDbl(Chp_Pt2_X.Value).ToString(inv) & "," & CDbl(Chp_Pt2_Y.Value).ToString(inv) & "," & CDbl(Chp_Pt2_Z.Value).ToString(inv), False)
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ELEMENTALIGN", "Point 3", CDbl(Chp_Pt3_X.Value).ToString(inv) & "," & CDbl(Chp_Pt3_Y.Value).ToString(inv) & "," & CDbl(Chp_Pt3_Z.Value).ToString(inv), False)
    End Sub

    Private Sub GetRegValues()
        Dim Point As XYZ
        ' A missing value falls back to "0,0,0", so the first run shows the origin for every
        ' point.
        Point = CsGeometrieUtils.PointStringToXYZ(CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ELEMENTALIGN", "Point 1", "0,0,0", False))
        Chp_Pt1_X.Value = Point.X
        Chp_Pt1_Y.Value = Point.Y
        Chp_Pt1_Z.Value = Point.Z

        Point = CsGeometrieUtils.PointStringToXYZ(CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ELEMENTALIGN", "Point 2", "0,0,0", False))
        Chp_Pt2_X.Value = Point.X
        Chp_Pt2_Y.Value = Point.Y
        Chp_Pt2_Z.Value = Point.Z

        Point = CsGeometrieUtils.PointStringToXYZ(CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ELEMENTALIGN", "Point 3", "0,0,0", False))
        Chp_Pt3_X.Value = Point.X
        Chp_Pt3_Y.Value = Point.Y
        Chp_Pt3_Z.Value = Point.Z
    End Sub

    ''' <summary>
    ''' Converts the fields of all three groups, including disabled ones. The registry copy is
    ''' written afterwards from the same unconverted fields.
    ''' </summary>
    Private Sub SetValues()
        Dim lPoint As XYZ = New XYZ(CDbl(Chp_Pt1_X.Value), CDbl(Chp_Pt1_Y.Value), CDbl(Chp_Pt1_Z.Value))
        m_Point_1 = CsGeometrieUtils.PointCmToFeet(lPoint.X, lPoint.Y, lPoint.Z)
        lPoint = New XYZ(CDbl(Chp_Pt2_X.Value), CDbl(Chp_Pt2_Y.Value), CDbl(Chp_Pt2_Z.Value))
        m_Point_2 = CsGeometrieUtils.PointCmToFeet(lPoint.X, lPoint.Y, lPoint.Z)
        lPoint = New XYZ(CDbl(Chp_Pt3_X.Value), CDbl(Chp_Pt3_Y.Value), CDbl(Chp_Pt3_Z.Value))
        m_Point_3 = CsGeometrieUtils.PointCmToFeet(lPoint.X, lPoint.Y, lPoint.Z)
    End Sub

    Private Sub GetValues()
        Chp_Pt1_X.Value = m_Point_1.X
        Chp_Pt1_Y.Value = m_Point_1.Y
        Chp_Pt1_Z.Value = m_Point_1.Z
        Chp_Pt2_X.Value = m_Point_2.X
        Chp_Pt2_Y.Value = m_Point_2.Y
        Chp_Pt2_Z.Value = m_Point_2.Z
        CsGeometrieUtils.PointStringToXYZ(CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "ELEMENTALIGN", "Point 3", "0,0,0", False))
        Chp_Pt3_X.Value = m_Point_3.X
        Chp_Pt3_Y.Value = m_Point_3.Y
        Chp_Pt3_Z.Value = m_Point_3.Z
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GetRegValues()
        ' With NbPoints at 2, groups 1 and 2 are enabled and group 3 stays disabled. A value of
        ' zero or less disables all three groups.
        GrpPt1.Enabled = (m_NbPoints >= 1)
        GrpPt2.Enabled = (m_NbPoints >= 2)
        GrpPt3.Enabled = (m_NbPoints >= 3)
        m_FormLoaded = True
    End Sub

    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Point_1 to Point_3 are filled only on this path. If the form is cancelled or closed
        ' another way, they keep their earlier values, which are Nothing for a new form.
        SetValues()
        SetRegValues()
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
