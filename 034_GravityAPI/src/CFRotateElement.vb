' A dialog that collects the parameters of a Revit rotation: a centre point, an axis taken from
' one of the three global basis vectors, and an angle. On load it restores the last angle, axis
' index and use-point flag from the current user's registry. It then fills the fields from those
' values and from Center and Transform, so the caller must assign both before the form loads. OK
' reads the fields back into Center, Angle and Direction and saves the settings. Cancel closes
' without reading the fields, though Angle and IndexBasis already hold the registry values.
Imports Gravity.WIN.Common.RegistreUtils
Imports Autodesk.Revit.DB


Public Class CFRotateElement


#Region "Champs"
    ''' <summary>
    ''' Set only at the end of Form_Load, so the selection handler ignores the event raised when
    ''' SetValues assigns SelectedIndex during load.
    ''' </summary>
    Private m_FormLoaded As Boolean


#End Region

#Region "Interface Publique"

    ''' <summary>
    ''' The version string becomes the registry subkey for reading and saving settings, so it must
    ''' be known before the form loads.
    ''' </summary>
    Public Sub New(ByVal AddinVersion As String)

        m_AddinVersion = AddinVersion

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
    Private m_Angle As Double
    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(value As Double)
            m_Angle = value
        End Set
    End Property

    Private m_Direction As XYZ
    Public Property Direction As XYZ
        Get
            Return m_Direction
        End Get
        Set(value As XYZ)
            m_Direction = value
        End Set
    End Property

    Private m_Center As XYZ
    Public Property Center As XYZ
        Get
            Return m_Center
        End Get
        Set(value As XYZ)
            m_Center = value
        End Set
    End Property

    Private m_Transform As Transform
    Public Property Transform As Transform
        Get
            Return m_Transform
        End Get
        Set(value As Transform)
            m_Transform = value
        End Set
    End Property

    Private m_Point As XYZ
    Public Property Point As XYZ
        Get
            Return m_Point
        End Get
        Set(value As XYZ)
            m_Point = value
        End Set
    End Property

    Private m_IndexBasis As Integer
    Public Property IndexBasis As Integer
        Get
            Return m_IndexBasis
        End Get
        Set(value As Integer)
            m_IndexBasis = value
        End Set
    End Property
    Private m_AddinVersion As String
    Public Property AddInVersion As String
        Get
            Return m_AddinVersion
        End Get
        Set(value As String)
            m_AddinVersion = value
        End Set
    End Property

#End Region

#Region "Interface Privée"
    ''' <summary>
    ''' Settings live under CurrentUser keyed by add-in version, so each version keeps its own.
    ''' </summary>
    Private Sub SetRegValues()
        CsRegistre.SetRegDouble(RegRootKey.CurrentUser, m_AddinVersion, "ELEMENTROTATE", "RotationAngle", m_Angle, False)
        ' The axis is saved as the combo index rather than as a vector, and GetValues maps the
        ' index back to a basis vector.
        CsRegistre.SetRegDword(RegRootKey.CurrentUser, m_AddinVersion, "ELEMENTROTATE", "Direction", cb_DirVector.SelectedIndex, False)
        CsRegistre.SetRegBool(RegRootKey.CurrentUser, m_AddinVersion, "ELEMENTROTATE", "UsePointXYZ", Ck_UsePoint.Checked, False)
    End Sub

    Private Sub GetRegValues()
        ' When the keys are absent, the defaults are an angle of 0, index 0 (the X axis) and
        ' use-point off.
        m_Angle = CsRegistre.GetRegDouble(RegRootKey.CurrentUser, m_AddinVersion, "ELEMENTROTATE", "RotationAngle", 0, False)
        m_IndexBasis = CsRegistre.GetRegDword(RegRootKey.CurrentUser, m_AddinVersion, "ELEMENTROTATE", "Direction", 0, False)
        Ck_UsePoint.Checked = CsRegistre.GetRegBool(RegRootKey.CurrentUser, m_AddinVersion, "ELEMENTROTATE", "UsePointXYZ", False)
    End Sub

    ''' <summary>
    ''' Both m_Center and m_Transform are dereferenced here, so neither may be Nothing when the form
    ''' loads.
    ''' </summary>
    Private Sub SetValues()
        Chp_Centre_X.Value = m_Center.X
        Chp_Centre_Y.Value = m_Center.Y
        Chp_Centre_Z.Value = m_Center.Z

        ' Only the diagonal terms of the transform are displayed. For example, an identity
        ' transform shows 1, 1, 1.
        Chp_TransForm_X.Value = m_Transform.BasisX.X
        Chp_TransForm_Y.Value = m_Transform.BasisY.Y
        Chp_TransForm_Z.Value = m_Transform.BasisZ.Z

        Chp_Angle.Value = m_Angle

        cb_DirVector.SelectedIndex = m_IndexBasis
        ' An index outside 0..2, such as -1, leaves the direction fields at whatever they held
        ' before.
        Select Case m_IndexBasis
            Case 0
                Chp_Dir_X.Value = 1
                Chp_Dir_Y.Value = 0
                Chp_Dir_Z.Value = 0
            Case 1
                Chp_Dir_X.Value = 0
                Chp_Dir_Y.Value = 1
                Chp_Dir_Z.Value = 0
            Case 2
                Chp_Dir_X.Value = 0
                Chp_Dir_Y.Value = 0
                Chp_Dir_Z.Value = 1

        End Select


    End Sub

    Private Sub GetValues()
        ' When the box is checked, the separate point fields supply the centre instead of the
        ' centre fields that were filled from Center.
        If Ck_UsePoint.Checked = True Then
            m_Center = New XYZ(Chp_UsePoint_X.Value, Chp_UsePoint_Y.Value, Chp_UsePoint_Z.Value)
        Else
            m_Center = New XYZ(Chp_Centre_X.Value, Chp_Centre_Y.Value, Chp_Centre_Z.Value)
        End If
        m_Angle = Chp_Angle.Value

        m_IndexBasis = cb_DirVector.SelectedIndex

        ' An index outside 0..2 leaves m_Direction unchanged, which is Nothing if the caller never
        ' set it.
        Select Case m_IndexBasis
            Case 0
                m_Direction = XYZ.BasisX
            Case 1
                m_Direction = XYZ.BasisY
            Case 2
                m_Direction = XYZ.BasisZ
        End Select

    End Sub

#End Region

#Region "Interface utilisateur"
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetRegValues()

        SetValues()

        m_FormLoaded = True

    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' The order matters because SetRegValues saves m_Angle and reads the current controls, so
        ' GetValues must first refresh the fields from the form.
        GetValues()
        SetRegValues()

        Me.Close()

    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub


    Private Sub cb_DirVector_SelectionChanged(sender As Object, e As EventArgs) Handles cb_DirVector.SelectionChanged
        If m_FormLoaded = True Then
            m_IndexBasis = cb_DirVector.SelectedIndex
            ' This uses the same index-to-axis mapping as SetValues, which keeps the displayed
            ' direction in step with the selection.
            Select Case m_IndexBasis
                Case 0
                    Chp_Dir_X.Value = 1
                    Chp_Dir_Y.Value = 0
                    Chp_Dir_Z.Value = 0
                Case 1
                    Chp_Dir_X.Value = 0
                    Chp_Dir_Y.Value = 1
                    Chp_Dir_Z.Value = 0
                Case 2
                    Chp_Dir_X.Value = 0
                    Chp_Dir_Y.Value = 0
                    Chp_Dir_Z.Value = 1
            End Select
        End If
    End Sub
#End Region

End Class
