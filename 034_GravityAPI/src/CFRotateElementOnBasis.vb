' Dialog for choosing rotation angles about the X, Y and Z axes, which of those axes to apply, and
' the reference (element, origin or view) the rotation is based on. The choices are stored in the
' registry, keyed by add-in version. On load, stored values are read into the fields and then
' pushed into the controls. Only after that is the form flagged as loaded, so radio-button events
' start updating the reference. OK copies the controls into the fields, saves them and closes, and
' Cancel just closes. Values set through the properties before load are replaced by the registry
' values.
Option Compare Text

Imports Gravity.WIN.Common.RegistreUtils

Partial Public Class CFRotateElementOnBasis

#Region "Declaration"

    ''' <summary>
    ''' Stays False until Form_Load finishes, so CheckedChanged events raised while the stored
    ''' reference is applied to the radio buttons do not touch m_RotationBasedOn.
    ''' </summary>
    Private m_FormLoaded As Boolean

    Private m_Angle_BasisX As Double
    Private m_Angle_BasisY As Double
    Private m_Angle_BasisZ As Double

    Private m_Check_BasisX As Boolean
    Private m_Check_BasisY As Boolean
    Private m_Check_BasisZ As Boolean

    Private m_AddinVersion As String

    ''' <summary>
    ''' Persisted as a DWORD through CInt and read back with CType. A missing registry value yields
    ''' 0.
    ''' </summary>
    Private m_RotationBasedOn As BasedOn

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The version string becomes part of the registry location for every read and write, so it
    ''' must be set before the form loads.
    ''' </summary>
    Public Sub New(ByVal AddinVersion As String)
        InitializeComponent()
        m_AddinVersion = AddinVersion
    End Sub

#End Region

#Region "Properties"

    Public Property AddinVersion() As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal value As String)
            m_AddinVersion = value
        End Set
    End Property

    Public Property Angle_BasisX() As Double
        Get
            Return m_Angle_BasisX
        End Get
        Set(ByVal value As Double)
            m_Angle_BasisX = value
        End Set
    End Property

    Public Property Angle_BasisY() As Double
        Get
            Return m_Angle_BasisY
        End Get
        Set(ByVal value As Double)
            m_Angle_BasisY = value
        End Set
    End Property

    Public Property Angle_BasisZ() As Double
        Get
            Return m_Angle_BasisZ
        End Get
        Set(ByVal value As Double)
            m_Angle_BasisZ = value
        End Set
    End Property

    Public Property Check_BasisX() As Boolean
        Get
            Return m_Check_BasisX
        End Get
        Set(ByVal value As Boolean)
            m_Check_BasisX = value
        End Set
    End Property

    Public Property Check_BasisY() As Boolean
        Get
            Return m_Check_BasisY
        End Get
        Set(ByVal value As Boolean)
            m_Check_BasisY = value
        End Set
    End Property

    Public Property Check_BasisZ() As Boolean
        Get
            Return m_Check_BasisZ
        End Get
        Set(ByVal value As Boolean)
            m_Check_BasisZ = value
        End Set
    End Property

    Public Property RotationBasedOn() As BasedOn
        Get
            Return m_RotationBasedOn
        End Get
        Set(ByVal value As BasedOn)
            m_RotationBasedOn = value
        End Set
    End Property

#End Region

#Region "Form"

    ''' <summary>
    ''' GetRegValues must run before GetValues because GetValues copies the fields into the
    ''' controls. If the stored reference matches none of the three cases, no radio button is
    ''' changed here.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        GetRegValues()

        GetValues()

        Select Case m_RotationBasedOn
            Case BasedOn.Element
                RbElement.Checked = True
            Case BasedOn.Origine
                RbOrigine.Checked = True
            Case BasedOn.View
                RbView.Checked = True
        End Select

        m_FormLoaded = True
    End Sub

#End Region

#Region "Buttons"

    ''' <summary>
    ''' SetValues must come first because SetRegValues writes the properties, which return the
    ''' fields SetValues has just refreshed from the controls.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        SetValues()
        SetRegValues()
        Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Close()
    End Sub

#End Region

#Region "Set Get Values"

    Private Sub SetValues()
        ' The editors' Value is converted with CDbl, so the stored angles are whatever the
        ' controls hold at the moment OK is clicked.
        m_Angle_BasisX = CDbl(ChpAngleBasisX.Value)
        m_Angle_BasisY = CDbl(ChpAngleBasisY.Value)
        m_Angle_BasisZ = CDbl(ChpAngleBasisZ.Value)

        m_Check_BasisX = CkBasisX.Checked
        m_Check_BasisY = CkBasisY.Checked
        m_Check_BasisZ = CkBasisZ.Checked

        ' OK stays enabled only while at least one axis is ticked. For example, only Z ticked
        ' gives True, and none ticked gives False.
        BtnOk.Enabled = m_Check_BasisX Or m_Check_BasisY Or m_Check_BasisZ
    End Sub

    Private Sub GetValues()
        ChpAngleBasisX.Value = m_Angle_BasisX
        ChpAngleBasisY.Value = m_Angle_BasisY
        ChpAngleBasisZ.Value = m_Angle_BasisZ

        ' The fields are copied first because each Checked assignment below raises
        ' Ck_CheckedChanged. That handler re-reads all three boxes into the fields. For example,
        ' with fields X=True and Y=True and all boxes unticked, ticking X would reset
        ' m_Check_BasisY to False before Y is applied.
        Dim checkX As Boolean = m_Check_BasisX
        Dim checkY As Boolean = m_Check_BasisY
        Dim checkZ As Boolean = m_Check_BasisZ

        CkBasisX.Checked = checkX
        CkBasisY.Checked = checkY
        CkBasisZ.Checked = checkZ

        ' After the three assignments, the fields are set back from the saved copies, so they
        ' match what was requested whatever the events wrote.
        m_Check_BasisX = checkX
        m_Check_BasisY = checkY
        m_Check_BasisZ = checkZ

        BtnOk.Enabled = m_Check_BasisX Or m_Check_BasisY Or m_Check_BasisZ
    End Sub

#End Region

#Region "Set Get Reg Values"

    ''' <summary>
    ''' Every value goes under the ROTATE_ELEMENT section for the current add-in version. The
    ''' setters read the properties, which return the fields.
    ''' </summary>
    Private Sub SetRegValues()
        CsRegistre.SetRegBool(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Check_BasisX", Check_BasisX, False)
        CsRegistre.SetRegBool(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Check_BasisY", Check_BasisY, False)
        CsRegistre.SetRegBool(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Check_BasisZ", Check_BasisZ, False)
        CsRegistre.SetRegDouble(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Angle_BasisX", Angle_BasisX, False)
        CsRegistre.SetRegDouble(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Angle_BasisY", Angle_BasisY, False)
        CsRegistre.SetRegDouble(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Angle_BasisZ", Angle_BasisZ, False)
        CsRegistre.SetRegDword(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "RotationBasedOn", CInt(m_RotationBasedOn), False)
    End Sub

    ''' <summary>
    ''' Defaults when a value is absent are unticked axes, zero angles and reference 0.
    ''' </summary>
    Private Sub GetRegValues()
        m_Check_BasisX = CsRegistre.GetRegBool(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Check_BasisX", False)
        m_Check_BasisY = CsRegistre.GetRegBool(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Check_BasisY", False)
        m_Check_BasisZ = CsRegistre.GetRegBool(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Check_BasisZ", False)
        m_Angle_BasisX = CsRegistre.GetRegDouble(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Angle_BasisX", 0, False)
        m_Angle_BasisY = CsRegistre.GetRegDouble(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Angle_BasisY", 0, False)
        m_Angle_BasisZ = CsRegistre.GetRegDouble(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "Angle_BasisZ", 0, False)
        m_RotationBasedOn = CType(CsRegistre.GetRegDword(RegRootKey.ApplicationRootKey, m_AddinVersion, "ROTATE_ELEMENT", "RotationBasedOn", 0, False), BasedOn)
    End Sub

#End Region

#Region "Reset"

    ''' <summary>
    ''' Clears the axes and angles, then repaints the controls. With no axis ticked, OK becomes
    ''' disabled. The rotation reference and the registry are left unchanged until OK is clicked.
    ''' </summary>
    Private Sub BtnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnReset.Click
        m_Check_BasisX = False
        m_Check_BasisY = False
        m_Check_BasisZ = False
        m_Angle_BasisX = 0
        m_Angle_BasisY = 0
        m_Angle_BasisZ = 0
        GetValues()
    End Sub

#End Region

#Region "Checkboxes"

    ''' <summary>
    ''' One handler serves all three boxes and re-reads every box, not just the sender, so the
    ''' fields always mirror the controls.
    ''' </summary>
    Private Sub Ck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CkBasisX.CheckedChanged, CkBasisY.CheckedChanged, CkBasisZ.CheckedChanged
        m_Check_BasisX = CkBasisX.Checked
        m_Check_BasisY = CkBasisY.Checked
        m_Check_BasisZ = CkBasisZ.Checked
        BtnOk.Enabled = m_Check_BasisX Or m_Check_BasisY Or m_Check_BasisZ
    End Sub

#End Region

#Region "RadioButons"

    Private Sub Rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles RbElement.CheckedChanged, RbOrigine.CheckedChanged, RbView.CheckedChanged
        ' Events raised before the form is loaded are ignored, because m_RotationBasedOn already
        ' holds the registry value.
        If m_FormLoaded Then
            Dim optbtn As Infragistics.Win.UltraWinEditors.UltraRadioButton = CType(sender, Infragistics.Win.UltraWinEditors.UltraRadioButton)
            Dim Name As String = optbtn.Name

            ' The match is on the control's Name, so renaming a radio button in the designer would
            ' stop it updating the reference. The button being unchecked also raises this event,
            ' but only the one becoming checked sets the value.
            Select Case Name
                Case "RbElement"
                    If optbtn.Checked Then
                        m_RotationBasedOn = BasedOn.Element
                    End If
                Case "RbOrigine"
                    If optbtn.Checked Then
                        m_RotationBasedOn = BasedOn.Origine
                    End If
                Case "RbView"
                    If optbtn.Checked Then
                        m_RotationBasedOn = BasedOn.View
                    End If
            End Select
        End If
    End Sub

#End Region

End Class
