' A WinForms dialog that lets the user pick an elbow fitting from a pipe type's routing
' preferences and choose an elbow angle option. The caller fills Doc, PipeType and ListPipeTypes
' before showing the form. On load, the stored angle options are read from the current user's
' registry, the matching radio button is checked, the pipe type label is set and the elbow combo
' is filled. Event handlers keep the angle, rule index and symbol name fields in step with the
' controls, and the caller reads them back through the properties after the form closes.
Imports Gravity.API.Common
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Gravity.API.RoutingPreference.Tools
Imports Gravity.WIN.Common.RegistreUtils

Public Class CFNappeTool_Dialogue

    ''' <summary>
    ''' Stays False until Form_Load has restored the options, so the selection, filter and radio
    ''' handlers ignore events raised while the controls are first set.
    ''' </summary>
    Private m_FormLoaded As Boolean
    ''' <summary>
    ''' Passed to every CsRegistre call alongside "NAPPETOOLS", so stored options are kept apart for
    ''' each value of this string.
    ''' </summary>
    Private m_AddinVersion As String

    ''' <summary>
    ''' TabIndex of the checked option radio button; 0 fixes the angle at 90 degrees and disables
    ''' the angle group.
    ''' </summary>
    Private m_CheckedIndex As Int32
    ''' <summary>
    ''' Checked index of OptAngleElbow; index 5 is the entry that enables the free angle editor
    ''' ChpOtherAngle.
    ''' </summary>
    Private m_CheckedIndexAngle As Int32

    Private m_PipeTypeName As String
    Private m_SymbolName As String

    Private m_PipeType As PipeType

    Private m_Doc As Document
    Private m_SelectedElbow As Gravity.API.RoutingPreference.Tools.ChangeElbowType
    Private m_SelectedPipe As Int32

    ''' <summary>
    ''' Rule index of the elbow last selected in the combo, copied from its PipeElbowItem.
    ''' </summary>
    Private m_SelectedIndexRule As Int32
    Private m_ChangeElbowType As Gravity.API.RoutingPreference.Tools.ChangeElbowType

    Private m_ListPipeElbow As List(Of PipeElbowItem)
    Private m_ListPipeTypes As List(Of PipeTypeItem)
    Private m_PipeTypes As IEnumerable(Of PipeType)

    ''' <summary>
    ''' Angle handed back to the caller: 90 for option 0, otherwise the chosen angle option's value,
    ''' or the ChpOtherAngle value when that option's value is 0.
    ''' </summary>
    Private m_AngleElbow As Double
    Private m_RotateAxeZ As Boolean
    Private m_RotateAxePipe As Boolean

    Public Event SelectPipeType(sender As Object, e As Int32)

    Public Sub New(ByVal AddinVersion As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_AddinVersion = AddinVersion
    End Sub

    ''' <summary>
    ''' Registry values must be loaded before SetOption checks a radio button. m_FormLoaded is
    ''' raised before SetListElbows, so the combo's reset to index 0 reaches
    ''' Cb_ListElbows_SelectionChanged and records the first elbow's rule and symbol. ListPipeTypes
    ''' must already be assigned, since its Count is read here.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load

        Call Me.GetRegValues()
        ' Runs while m_FormLoaded is still False, so RadioButton_CheckedChanged returns early;
        ' SetValues at the end applies the restored option instead.
        Call Me.SetOption()

        Cb_ListElbows.ValueList.ScaleItemImage = Infragistics.Win.ScaleImage.Never

        m_FormLoaded = True

        If m_ListPipeTypes.Count > 0 Then
            Call Me.SetPipeType(m_PipeType)
            Call Me.SetListElbows(m_PipeType, Ck_Filter.Checked)
        End If

        ' The combo is only usable when there is a real choice, that is, at least two elbows.
        Cb_ListElbows.Enabled = m_ListPipeElbow IsNot Nothing AndAlso m_ListPipeElbow.Count > 1

        Call Me.SetValues()


    End Sub

    ''' <summary>
    ''' Handles both buttons, so OK also reaches BtnOk_Click, which saves the registry options;
    ''' Cancel closes without saving. Records -1 when the first combo entry is selected and
    ''' UseDefault otherwise.
    ''' </summary>
    Private Sub Btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnCancel.Click, BtnOk.Click

        Dim NewElbow As PipeElbowItem = If(Cb_ListElbows.SelectedItem Is Nothing, Nothing, Cb_ListElbows.SelectedItem.DataValue)

        If Cb_ListElbows.SelectedIndex = 0 Then
            m_SelectedElbow = -1
        Else
            m_SelectedElbow = ChangeElbowType.UseDefault
        End If
        Me.Close()

    End Sub

    Private Sub Cb_ListElbows_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Cb_ListElbows.SelectionChanged

        ' Skips events raised before load finishes and any moment with no selected item, such as
        ' while the combo is being refilled.
        If Not m_FormLoaded OrElse Cb_ListElbows.SelectedItem Is Nothing Then Return

        Dim ListItem As PipeElbowItem = Cb_ListElbows.SelectedItem.DataValue

        m_SelectedIndexRule = ListItem.IndexRule
        m_ChangeElbowType = ChangeElbowType.UseDefault
        m_SymbolName = ListItem.Key

    End Sub

    Private Sub Ck_Filter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Ck_Filter.CheckedChanged

        If Not m_FormLoaded Then Return
        ' True restricts the query to elbows usable as Standard; False restricts it to those
        ' usable for ModularSystemAssembly.
        Call Me.SetListElbows(m_PipeType, Ck_Filter.Checked)
        Cb_ListElbows.Enabled = m_ListPipeElbow.Count > 1

    End Sub

#Region "Properties"

    Public Property AddinVersion As String
        Set(ByVal valeur As String)
            m_AddinVersion = valeur
        End Set
        Get
            Return m_AddinVersion
        End Get
    End Property

    Public Property CheckedIndex As Int32
        Set(ByVal valeur As Int32)
            m_CheckedIndex = valeur
        End Set
        Get
            Return m_CheckedIndex
        End Get
    End Property


    Public Property PipeTypeName As String
        Set(ByVal valeur As String)
            m_PipeTypeName = valeur
        End Set
        Get
            Return m_PipeTypeName
        End Get
    End Property

    Public Property SymbolName As String
        Set(ByVal valeur As String)
            m_SymbolName = valeur
        End Set
        Get
            Return m_SymbolName
        End Get
    End Property

    Public Property PipeType As PipeType
        Set(ByVal valeur As PipeType)
            m_PipeType = valeur
        End Set
        Get
            Return m_PipeType
        End Get
    End Property

    Public Property SelectedPipe As Int32
        Set(ByVal valeur As Int32)
            m_SelectedPipe = valeur
        End Set
        Get
            Return m_SelectedPipe
        End Get
    End Property

    ''' <summary>
    ''' Has no backing field; it reads the combo's current item each time.
    ''' </summary>
    Public ReadOnly Property SelectedElbow As PipeElbowItem
        Get
            Return Cb_ListElbows.SelectedItem.DataValue
        End Get
    End Property

    Public Property ListPipeElbow As List(Of PipeElbowItem)
        Set(ByVal valeur As List(Of PipeElbowItem))
            m_ListPipeElbow = valeur
        End Set
        Get
            Return m_ListPipeElbow
        End Get
    End Property

    Public Property PipeTypes As IEnumerable(Of PipeType)
        Set(ByVal valeur As IEnumerable(Of PipeType))
            m_PipeTypes = valeur
        End Set
        Get
            Return m_PipeTypes
        End Get
    End Property

    Public Property ListPipeTypes As List(Of PipeTypeItem)
        Set(ByVal valeur As List(Of PipeTypeItem))
            m_ListPipeTypes = valeur
        End Set
        Get
            Return m_ListPipeTypes
        End Get
    End Property

    Public Property Doc As Document
        Set(ByVal valeur As Document)
            m_Doc = valeur
        End Set
        Get
            Return m_Doc
        End Get
    End Property

    ''' <summary>
    ''' 0-based index in the combo, where 0 is the first elbow listed.
    ''' </summary>
    Public ReadOnly Property SelectedIndex As Int32
        Get
            Return Cb_ListElbows.SelectedIndex
        End Get
    End Property

    Public Property ChangeElbowType As ChangeElbowType
        Set(ByVal valeur As ChangeElbowType)
            m_ChangeElbowType = valeur
        End Set
        Get
            Return m_ChangeElbowType
        End Get
    End Property

    ''' <summary>
    ''' Updated only by Cb_ListElbows_SelectionChanged.
    ''' </summary>
    Public ReadOnly Property SelectedIndexRule As Int32
        Get
            Return m_SelectedIndexRule
        End Get
    End Property

    Public Property AngleElbow As Double
        Set(ByVal valeur As Double)
            m_AngleElbow = valeur
        End Set
        Get
            Return m_AngleElbow
        End Get
    End Property

    Public Property RotateAxeZ As Boolean
        Set(ByVal valeur As Boolean)
            m_RotateAxeZ = valeur
        End Set
        Get
            Return m_RotateAxeZ
        End Get
    End Property
    Public Property RotateAxePipe As Boolean
        Set(ByVal valeur As Boolean)
            m_RotateAxePipe = valeur
        End Set
        Get
            Return m_RotateAxePipe
        End Get
    End Property

#End Region

#Region " Registry "

    ''' <summary>
    ''' Defaults when no value is stored: option 0, angle index 2 and 90 degrees. The value name
    ''' "m_CheckedIndexAngle" is stored as written, so it must match SetRegValues exactly.
    ''' </summary>
    Private Sub GetRegValues()

        m_CheckedIndex = CsRegistre.GetRegDword(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "NAPPETOOLS", "CheckedIndex", 0, False)
        m_CheckedIndexAngle = CsRegistre.GetRegDword(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "NAPPETOOLS", "m_CheckedIndexAngle", 2, False)
        m_AngleElbow = CsRegistre.GetRegDouble(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "NAPPETOOLS", "AngleElbow", 90.0, False)

    End Sub

    ''' <summary>
    ''' Called only from BtnOk_Click, so the three options persist only when the user confirms.
    ''' </summary>
    Private Sub SetRegValues()

        CsRegistre.SetRegDword(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "NAPPETOOLS", "CheckedIndex", m_CheckedIndex, False)
        CsRegistre.SetRegDword(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "NAPPETOOLS", "m_CheckedIndexAngle", m_CheckedIndexAngle, False)
        CsRegistre.SetRegDouble(RegRootKey.HKEY_CURRENT_USER, AddinVersion, "NAPPETOOLS", "AngleElbow", m_AngleElbow, False)

    End Sub

#End Region


#Region "Angle"

    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOk.Click
        Call Me.SetRegValues()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps m_AngleElbow in step while the free angle is edited; this also fires when SetValues
    ''' writes the editor.
    ''' </summary>
    Private Sub ChpOtherAngle_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ChpOtherAngle.ValueChanged
        m_AngleElbow = ChpOtherAngle.Value
    End Sub


    ''' <summary>
    ''' An option value of 0 stands for the free angle, taken from ChpOtherAngle; any other value is
    ''' itself the angle. For example, an option valued 45 sets m_AngleElbow to 45.
    ''' </summary>
    Private Sub OptAngleElbow_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptAngleElbow.ValueChanged

        If CDbl(OptAngleElbow.Value) = 0 Then
            m_AngleElbow = ChpOtherAngle.Value
        Else
            m_AngleElbow = OptAngleElbow.Value
        End If

        m_CheckedIndexAngle = OptAngleElbow.CheckedIndex
        ' Only angle index 5 enables the free editor.
        ChpOtherAngle.Enabled = m_CheckedIndexAngle = 5

    End Sub

#End Region


#Region "Options : Angle - Rotation - Symbole"

    ''' <summary>
    ''' Both radio buttons land here. The one being unchecked also fires but is ignored, so
    ''' m_CheckedIndex takes the newly checked button's TabIndex before SetValues reapplies the
    ''' angle rules.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Rb_Fittings.CheckedChanged, Rb_Standard.CheckedChanged

        If Not m_FormLoaded Then Return

        Dim Rb As RadioButton = DirectCast(sender, RadioButton)

        If Rb.Checked Then
            m_CheckedIndex = Rb.TabIndex
        End If

        Call Me.SetValues()

    End Sub

    ''' <summary>
    ''' Scans GrpOptions for the checked radio button and returns its TabIndex, or -1 when none is
    ''' checked; if several are checked, the last one found wins.
    ''' </summary>
    Private Function GetOption() As Int32

        Dim SelectedIndex As Int32 = -1
        Dim Rb As RadioButton

        For Each Ctl As Control In GrpOptions.Controls
            If TypeOf Ctl Is RadioButton Then
                Rb = Ctl
                If Rb.Checked Then
                    SelectedIndex = Rb.TabIndex
                End If
            End If
        Next

        Return SelectedIndex

    End Function

    ''' <summary>
    ''' Checks the radio buttons whose TabIndex equals m_CheckedIndex and unchecks the rest, so a
    ''' stored value that matches no button leaves none checked.
    ''' </summary>
    Private Sub SetOption()

        For Each Ctl As Control In GrpOptions.Controls
            If TypeOf Ctl Is RadioButton Then
                Dim Rb As RadioButton = Ctl
                Rb.Checked = Rb.TabIndex = m_CheckedIndex
            End If
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Reconciles the angle with the chosen option. Option 0 forces 90 and disables the angle
    ''' group. Option 1 with angle index 2 takes the angle from that option's value, while option 1
    ''' with index 5 keeps the stored angle shown in ChpOtherAngle.
    ''' </summary>
    Private Sub SetValues()

        If m_CheckedIndex = 0 Then
            m_AngleElbow = 90.0
        End If

        ' Written before the angle index so the free editor already shows the stored angle when
        ' index 5 is restored.
        ChpOtherAngle.Value = m_AngleElbow
        OptAngleElbow.CheckedIndex = m_CheckedIndexAngle
        If m_CheckedIndex <> 0 AndAlso m_CheckedIndexAngle <> 5 Then
            m_AngleElbow = OptAngleElbow.Value
        End If
        ChpOtherAngle.Enabled = m_CheckedIndexAngle = 5

        GrpOptAngleElbows.Enabled = m_CheckedIndex <> 0

    End Sub

    ''' <summary>
    ''' Matches each PipeTypeItem by ElementId and, on a hit, copies its name to m_PipeTypeName and
    ''' to the label along with its image. Returns the 0-based position of the last match, or -1
    ''' when the list is empty or nothing matches. SelectPipeType must not be Nothing when the list
    ''' has items.
    ''' </summary>
    Private Function SetPipeType(ByVal SelectPipeType As PipeType) As Int32

        Dim SelectedIndex As Int32 = -1
        If Not m_ListPipeTypes Is Nothing AndAlso m_ListPipeTypes.Count > 0 Then

            Dim I As Int32 = 0

            For Each Item As PipeTypeItem In m_ListPipeTypes
                If Item.PipeType.Id.Equals(SelectPipeType.Id) Then
                    m_PipeTypeName = Item.PipeTypeName
                    LblPipeType.Text = Item.PipeTypeName
                    LblPipeType.Appearance.Image = Item.Image
                    SelectedIndex = I
                End If
                I += 1
            Next

        End If

        Return SelectedIndex

    End Function

    ''' <summary>
    ''' Rebuilds the combo from the pipe type's elbow rule group in m_Doc, replaces m_ListPipeElbow
    ''' with the query result, then selects the first entry.
    ''' </summary>
    Private Sub SetListElbows(ByVal PipeType As PipeType, ByVal Filter As Boolean)

        Cb_ListElbows.Items.Clear()

        m_ListPipeElbow = PipePreferencesUtils.GetPipeElbowsInGroupType(m_Doc,
                                                                        PipeType,
                                                                        RoutingPreferenceRuleGroupType.Elbows,
                                                                        IIf(Filter, CanBeUsedFor.Standard, CanBeUsedFor.ModularSystemAssembly))

        Dim ListItem As New Infragistics.Win.ValueListItem(Nothing)

        If Not m_ListPipeElbow Is Nothing AndAlso m_ListPipeElbow.Count > 0 Then
            Dim I As Int32 = 1
            For Each Item As PipeElbowItem In m_ListPipeElbow
                ListItem = New Infragistics.Win.ValueListItem(Item)
                ' Numbering is 1-based and each entry spans two lines. For example, the third
                ' elbow reads "(3)", a tab and the family name, then a tab and its description on
                ' the next line.
                ListItem.DisplayText = "(" & I.ToString & ") " & vbTab & Item.FamilyName & vbCrLf & vbTab & Item.Description
                With ListItem.Appearance
                    .Image = Item.Image
                    .ImageVAlign = Infragistics.Win.VAlign.Middle
                    .ImageHAlign = Infragistics.Win.HAlign.Left
                    .ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched
                End With
                Cb_ListElbows.Items.Add(ListItem)
                I += 1
            Next
        End If

        ' Selecting index 0 raises SelectionChanged, which refreshes the rule index and symbol
        ' name once the form is loaded.
        Cb_ListElbows.SelectedIndex = 0

    End Sub

End Class
