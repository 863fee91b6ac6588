' Shows a settings dialog for three per-axis angles, three per-axis check boxes and two options:
' Align and Move, and Connect. On load, the saved values are read from the current user's registry
' and copied into the controls. OK copies the controls back into the fields, writes them to the
' registry and closes the form. Cancel closes the form without touching the fields or the
' registry. After the form closes, callers read the results through the public properties.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win

Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WIN.Common.FicheUtils

Public Class CFAlignInstance
    '	dans le formulaire, on défini des objets modale pour traitements
    Dim m_FormLoaded As Boolean

    ''' <summary>
    ''' The angle and check fields have two sources: GetRegValues fills them on load, and SetValues
    ''' fills them from the controls when OK is clicked.
    ''' </summary>
    Dim m_Angle_BasisX As Double
    Dim m_Angle_BasisY As Double
    Dim m_Angle_BasisZ As Double
    Dim m_Check_BasisX As Boolean
    Dim m_Check_BasisY As Boolean
    Dim m_Check_BasisZ As Boolean
    Dim m_AlignAndMove As Boolean
    Dim m_Connect As Boolean

    ''' <summary>
    ''' Used as the registry path for every read and write, so it must be set before the form loads.
    ''' A different version string reads and writes a separate set of settings.
    ''' </summary>
    Dim m_AddinVersion As String

#Region "PROPERTIE"
    Public Sub New(ByVal AddinVersion As String)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        '
        ' Add any initialization after the InitializeComponent() call
        '
        Me.m_AddinVersion = AddinVersion

    End Sub
    Public Property AddinVersion As String
        Get
            Return Me.m_AddinVersion
        End Get
        Set(value As String)
            Me.m_AddinVersion = value
        End Set
    End Property

    Public Property Angle_BasisX As Double
        Get
            Return m_Angle_BasisX
        End Get
        Set(ByVal Value As Double)
            m_Angle_BasisX = Value
        End Set
    End Property
    Public Property Angle_BasisY As Double
        Get
            Return m_Angle_BasisY
        End Get
        Set(ByVal Value As Double)
            m_Angle_BasisY = Value
        End Set
    End Property
    Public Property Angle_BasisZ As Double
        Get
            Return m_Angle_BasisZ
        End Get
        Set(ByVal Value As Double)
            m_Angle_BasisZ = Value
        End Set
    End Property
    Public Property Check_BasisX As Boolean
        Get
            Return m_Check_BasisX
        End Get
        Set(ByVal Value As Boolean)
            m_Check_BasisX = Value
        End Set
    End Property
    Public Property Check_BasisY As Boolean
        Get
            Return m_Check_BasisY
        End Get
        Set(ByVal Value As Boolean)
            m_Check_BasisY = Value
        End Set
    End Property
    Public Property Check_BasisZ As Boolean
        Get
            Return m_Check_BasisZ
        End Get
        Set(ByVal Value As Boolean)
            m_Check_BasisZ = Value
        End Set
    End Property

    Public Property AlignAndMove As Boolean
        Get
            Return m_AlignAndMove
        End Get
        Set(ByVal Value As Boolean)
            m_AlignAndMove = Value
        End Set
    End Property
    Public Property Connect As Boolean
        Get
            Return m_Connect
        End Get
        Set(ByVal Value As Boolean)
            m_Connect = Value
        End Set
    End Property


#End Region
#Region "ROUTINES"
    ''' <summary>
    ''' The registry is read before GetValues runs, so the controls show the stored values. Any
    ''' values assigned through the properties before the form is shown are overwritten here.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GetRegValues()

        Call GetValues()
    End Sub
    ''' <summary>
    ''' SetValues must run first because SetRegValues writes the public properties, and those return
    ''' the fields that SetValues has just updated.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOk.Click

        ' Mise a jour des variables selon la saisie de utilisateur
        Call SetValues()
        Call SetRegValues()

        '  Fermeture de la fenetre +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Me.Close()
    End Sub
    ''' <summary>
    ''' The fields keep the values loaded from the registry, so after Cancel the properties return
    ''' the stored settings and not the user's unsaved edits.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click
        ' Fermeture de la fenetre +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Me.Close()
    End Sub
    Private Sub SetValues()

        m_Angle_BasisX = ChpAngleBasisX.Value
        m_Angle_BasisY = ChpAngleBasisY.Value
        m_Angle_BasisZ = ChpAngleBasisZ.Value

        m_Check_BasisX = CkBasisX.Checked
        m_Check_BasisY = CkBasisY.Checked
        m_Check_BasisZ = CkBasisZ.Checked

        m_AlignAndMove = CkAlignAndMove.Checked
        m_Connect = CkConnect.Checked
    End Sub
    ''' <summary>
    ''' Also sets Connect's enabled state from Align and Move at load time, because setting Checked
    ''' on Align and Move may not raise its change handler when the value does not change.
    ''' </summary>
    Private Sub GetValues()

        ChpAngleBasisX.Value = m_Angle_BasisX
        ChpAngleBasisY.Value = m_Angle_BasisY
        ChpAngleBasisZ.Value = m_Angle_BasisZ

        CkBasisX.Checked = m_Check_BasisX
        CkBasisY.Checked = m_Check_BasisY
        CkBasisZ.Checked = m_Check_BasisZ

        CkAlignAndMove.Checked = m_AlignAndMove
        CkConnect.Checked = m_Connect
        ' A disabled Connect box still keeps its checked state, and SetValues still reads and
        ' saves that state.
        CkConnect.Enabled = m_AlignAndMove

    End Sub
    ''' <summary>
    ''' Writes under the ALIGN_INSTANCE section, using value names that match those read in
    ''' GetRegValues, so a saved setting is read back the next time the form loads.
    ''' </summary>
    Private Sub SetRegValues()

        Call CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Check_BasisX", Me.Check_BasisX, False)
        Call CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Check_BasisY", Me.Check_BasisY, False)
        Call CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Check_BasisZ", Me.Check_BasisZ, False)

        Call CsRegistre.SetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Angle_BasisX", Me.Angle_BasisX, False)
        Call CsRegistre.SetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Angle_BasisY", Me.Angle_BasisY, False)
        Call CsRegistre.SetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Angle_BasisZ", Me.Angle_BasisZ, False)

        Call CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "AlignAndMove", Me.AlignAndMove, False)
        Call CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Connect", Me.Connect, False)

    End Sub
    ''' <summary>
    ''' Gives the defaults used when a value is missing. On a first run with nothing stored, X and Z
    ''' are checked and Y is not, the angles are X = -90, Y = 0 and Z = -90, and both Align and Move
    ''' and Connect are off.
    ''' </summary>
    Private Sub GetRegValues()

        m_Check_BasisX = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Check_BasisX", True)
        m_Check_BasisY = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Check_BasisY", False)
        m_Check_BasisZ = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Check_BasisZ", True)

        m_Angle_BasisX = CsRegistre.GetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Angle_BasisX", -90, False)
        m_Angle_BasisY = CsRegistre.GetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Angle_BasisY", 0, False)
        m_Angle_BasisZ = CsRegistre.GetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Angle_BasisZ", -90, False)

        m_AlignAndMove = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "AlignAndMove", False)
        m_Connect = CsRegistre.GetRegBool(RegRootKey.HKEY_CURRENT_USER, Me.m_AddinVersion, "ALIGN_INSTANCE", "Connect", False)

    End Sub
    ''' <summary>
    ''' Keeps Connect usable only while Align and Move is checked as the user toggles it. This
    ''' matches the initial state set in GetValues.
    ''' </summary>
    Private Sub CkAlignAndMove_CheckedChanged(sender As Object, e As EventArgs) Handles CkAlignAndMove.CheckedChanged
        CkConnect.Enabled = CkAlignAndMove.Checked
    End Sub
#End Region
End Class
