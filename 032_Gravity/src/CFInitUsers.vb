' Windows form that lists the versions reported by a CsInitRegistryVersion helper and, when the
' copy button is clicked, runs that helper's parameter initialisation (and, if the box is ticked,
' its gabarit writing) for each checked version. The constructor and the InitOptions setter keep
' m_IniRegistry built from the current m_InitOptions; Load fills the checklist from it; the click
' handler reads the checks back and adds one status line per processed version. Option Compare
' Text makes the status-text comparisons ignore case.
Option Compare Text

Imports System.Windows.Forms
Imports Gravity.Win.InitRegApp.Registry

Public Class CFInitUsers

    Private m_InitOptions As InitOptions
    ''' <summary>
    ''' Built from m_InitOptions; it must be rebuilt whenever those options change.
    ''' </summary>
    Private m_IniRegistry As CsInitRegistryVersion

    Public Sub New(ByVal Options As InitOptions)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_InitOptions = Options
        m_IniRegistry = New CsInitRegistryVersion(m_InitOptions)
    End Sub

    Public Property InitOptions() As InitOptions
        Get
            Return m_InitOptions
        End Get
        Set(ByVal Value As InitOptions)
            m_InitOptions = Value
            ' Rebuilds the helper so later calls use the new options rather than the ones given to
            ' the constructor.
            m_IniRegistry = New CsInitRegistryVersion(m_InitOptions)
        End Set
    End Property

    Private Sub CFInitUsers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckedListBoxVersions.Clear()
        Dim ListVersions As IEnumerable(Of String) = m_IniRegistry.EnumVersions()
        CheckedListBoxVersions.Items.AddRange(ListVersions.ToArray)
        If CheckedListBoxVersions.Items.Count > 1 Then
            'cochons toutes les versions
            CheckedListBoxVersions.SetItemChecked(0, True)
        End If
        CheckedListBoxVersions.Enabled = CheckedListBoxVersions.Items.Count > 1
    End Sub

    ''' <summary>
    ''' charge les elements par défaut, puis permet de les ajuster
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnCopyLmToCU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCopyLmToCU.Click
        Dim InitName As String = String.Empty
        LblStatus.Text = String.Empty
        ' Starts at index 1, so item 0 is never processed; with 3 items, indexes 1 and 2 are
        ' examined, and with 1 item the loop does not run.
        For Index As Integer = 1 To Me.CheckedListBoxVersions.Items.Count - 1 Step 1
            If CheckedListBoxVersions.GetItemChecked(Index) Then
                InitName = CheckedListBoxVersions.Items.Item(Index).ToString
                'initialise les paramètres
                m_IniRegistry.InitParameters(InitName, False)
                If CkWriteGabarit.Checked Then
                    m_IniRegistry.WriteGabarits(InitName)
                End If
                ' An empty or "-" label is replaced; otherwise a new line is appended, so two
                ' checked versions give two status lines.
                If LblStatus.Text = String.Empty Or LblStatus.Text = "-" Then
                    LblStatus.Text = "Dravetix " & InitName & " initialisé..."
                Else
                    LblStatus.Text &= Environment.NewLine & "Dravetix " & InitName & " initialisé..."
                End If
            End If
        Next
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Me.Close()
    End Sub

    Private Sub CheckedListBoxVersions_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckedListBoxVersions.SelectedValueChanged
        ' Reflects the checked count when the selection changes, so the copy button is enabled
        ' only while at least one item is checked.
        BtnCopyLmToCU.Enabled = CheckedListBoxVersions.CheckedItems.Count <> 0
    End Sub
End Class
