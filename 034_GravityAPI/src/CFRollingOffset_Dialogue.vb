' Shows a dialog for choosing an elbow family and an elbow angle for a rolling offset on a Revit
' pipe type, and keeps the option and angle choices per user in the registry. Before showing the
' dialog, the caller fills AddinVersion, Doc, PipeType, ListPipeTypes and ListPipeElbow. On load,
' the stored values are read and applied to the option and angle controls, and the elbow list is
' rebuilt from the pipe type's routing preference elbow rules. Selection changes record the chosen
' rule index and symbol name. Closing through either button sets ChangeElbowType from the list
' position, and OK also writes the option and angle back to the registry.
#Region " Imports "
Imports Gravity.WIN.Common.RegistreUtils

Imports Gravity.API.RoutingPreference.Tools

Imports Autodesk.Revit.DB.Events
Imports Autodesk.Revit.UI
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.Attributes
#End Region
Public Class CFRollingOffset_Dialogue
#Region " Attributes "
    ''' <summary>
    ''' Gates the elbow list and filter handlers; it becomes True only after the registry values and
    ''' option buttons have been applied in Form_Load.
    ''' </summary>
    Private m_FormLoaded As Boolean
    Private m_AddinVersion As String
    ''' <summary>
    ''' Holds the TabIndex of the checked option radio button, because TabIndex serves as each
    ''' button's identifier; changing the tab order changes what a stored value means.
    ''' </summary>
    Private m_CheckedIndex As Integer
    ''' <summary>
    ''' Position checked in OptAngleElbow; position 5 is the one that enables the free angle editor.
    ''' </summary>
    Private m_CheckedIndexAngle As Integer

    Private m_PipeTypeName As String
    Private m_SymbolName As String
    Private m_PipeType As PipeType
    Private m_Doc As Document

    Private m_SelectedElbow As ChangeElbowType
    Private m_SelectedPipe As Integer
    Private m_SelectedIndexRule As Integer

    Private m_ChangeElbowType As ChangeElbowType
    Private m_ListPipeElbow As List(Of PipeElbowItem)
    Private m_ListPipeTypes As List(Of PipeTypeItem)
    Private m_PipeTypes As IEnumerable(Of PipeType)
    ''' <summary>
    ''' Taken from the checked OptAngleElbow item, or from ChpOtherAngle when that item's value is
    ''' 0.
    ''' </summary>
    Private m_AngleElbow As Double

    Private m_RotateAxeZ As Boolean
    Private m_RotateAxePipe As Boolean

#End Region

#Region " Event "
    Public Event SelectPipeType(ByVal sender As Object, ByVal e As Integer)
#End Region

#Region " Initialisation "

    ''' <summary>
    ''' AddinVersion must be set before showing, since it names the registry key. ListPipeTypes,
    ''' PipeType and Doc are read here. When ListPipeTypes is empty the elbow list isn't rebuilt, so
    ''' ListPipeElbow must already hold a list for the Count check below.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' obtenir les valeurs dans la base de registre
        GetRegValues()

        Me.SetOption()
        Me.Cb_ListElbows.ValueList.ScaleItemImage = Infragistics.Win.ScaleImage.Never

        ' Set before SetListElbows, so any SelectionChanged raised by its reset to the first entry
        ' is handled and fills SymbolName and SelectedIndexRule.
        Me.m_FormLoaded = True
        If m_ListPipeTypes.Count > 0 Then
            Me.SetPipeType(Me.m_PipeType)
            SetListElbows(m_PipeType, Me.Ck_Filter.Checked)
        End If

        ' With a single elbow there is nothing to choose, so the list is enabled only for two or
        ' more entries.
        Me.Cb_ListElbows.Enabled = m_ListPipeElbow.Count > 1
        Me.SetValues()
    End Sub

    ''' <summary>
    ''' Handles both buttons, so Cancel also decides ChangeElbowType; BtnOk additionally runs
    ''' BtnOk_Click, which saves the registry values.
    ''' </summary>
    Private Sub Btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click, BtnOk.Click
        Dim m_SelectedElbow As PipeElbowItem = If(Me.Cb_ListElbows.SelectedItem Is Nothing, Nothing, Me.Cb_ListElbows.SelectedItem.DataValue)

        ' Index 0 is the first elbow returned by the routing rules and maps to Undefined, as does
        ' an empty list (-1). Any other index maps to ReplaceSymbol.
        If Cb_ListElbows.SelectedIndex <= 0 Then
            Me.m_SelectedElbow = ChangeElbowType.Undefined
        Else
            Me.m_SelectedElbow = ChangeElbowType.ReplaceSymbol
        End If
        ' Replaces the ReplaceSymbol set by SelectionChanged, so callers get a result decided by
        ' list position: keeping the first elbow yields Undefined, while picking the third (index
        ' 2) yields ReplaceSymbol.
        Me.m_ChangeElbowType = Me.m_SelectedElbow

        Me.Close()
    End Sub

    Private Sub Cb_ListElbows_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cb_ListElbows.SelectionChanged
        ' SelectedItem is Nothing while the list is being cleared or when it is empty, and those
        ' cases are skipped.
        If m_FormLoaded AndAlso Me.Cb_ListElbows.SelectedItem IsNot Nothing Then
            Dim item As PipeElbowItem = Me.Cb_ListElbows.SelectedItem.DataValue
            ' IndexRule and Key come from the PipeElbowItem that SetListElbows stored as the
            ' item's data value.
            Me.m_SelectedIndexRule = item.IndexRule
            Me.m_ChangeElbowType = ChangeElbowType.ReplaceSymbol
            Me.m_SymbolName = item.Key
        End If
    End Sub

    Private Sub Ck_Filter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ck_Filter.CheckedChanged
        If m_FormLoaded Then
            ' Rebuilding switches between elbows usable for multiple planes only and those also
            ' allowed when use is unknown, and resets the selection to the first entry.
            Me.SetListElbows(Me.m_PipeType, Me.Ck_Filter.Checked)
            Me.Cb_ListElbows.Enabled = m_ListPipeElbow.Count > 1
        End If
    End Sub

#End Region

#Region " Fonctions "

    Public Property AddinVersion() As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal value As String)
            m_AddinVersion = value
        End Set
    End Property

    Public Property CheckedIndex() As Integer
        Get
            Return m_CheckedIndex
        End Get
        Set(ByVal value As Integer)
            m_CheckedIndex = value
        End Set
    End Property

    Public Property PipeTypeName() As String
        Get
            Return m_PipeTypeName
        End Get
        Set(ByVal value As String)
            m_PipeTypeName = value
        End Set
    End Property

    Public Property SymbolName() As String
        Get
            Return m_SymbolName
        End Get
        Set(ByVal value As String)
            m_SymbolName = value
        End Set
    End Property

    Public Property PipeType() As PipeType
        Get
            Return m_PipeType
        End Get
        Set(ByVal value As PipeType)
            m_PipeType = value
        End Set
    End Property

    Public Property SelectedPipe() As Integer
        Get
            Return m_SelectedPipe
        End Get
        Set(ByVal value As Integer)
            m_SelectedPipe = value
        End Set
    End Property

    ''' <summary>
    ''' Reads straight from the combo, so it throws when no item is selected, as with an empty list.
    ''' </summary>
    Public ReadOnly Property SelectedElbow() As PipeElbowItem
        Get
            Return Cb_ListElbows.SelectedItem.DataValue
        End Get
    End Property

    Public Property ListPipeElbow() As List(Of PipeElbowItem)
        Get
            Return m_ListPipeElbow
        End Get
        Set(ByVal value As List(Of PipeElbowItem))
            m_ListPipeElbow = value
        End Set
    End Property

    Public Property PipeTypes() As IEnumerable(Of PipeType)
        Get
            Return m_PipeTypes
        End Get
        Set(ByVal value As IEnumerable(Of PipeType))
            m_PipeTypes = value
        End Set
    End Property

    Public Property ListPipeTypes() As List(Of PipeTypeItem)
        Get
            Return m_ListPipeTypes
        End Get
        Set(ByVal value As List(Of PipeTypeItem))
            m_ListPipeTypes = value
        End Set
    End Property

    Public Property Doc() As Document
        Get
            Return m_Doc
        End Get
        Set(ByVal value As Document)
            m_Doc = value
        End Set
    End Property

    ''' <summary>
    ''' Is -1 when nothing is selected; Btn_Click treats that the same as index 0.
    ''' </summary>
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            Return Cb_ListElbows.SelectedIndex
        End Get
    End Property

    Public Property ChangeElbowType() As ChangeElbowType
        Get
            Return m_ChangeElbowType
        End Get
        Set(ByVal value As ChangeElbowType)
            m_ChangeElbowType = value
        End Set
    End Property

    ''' <summary>
    ''' Only Cb_ListElbows_SelectionChanged updates this, so it stays 0 until a selection is handled
    ''' after load.
    ''' </summary>
    Public ReadOnly Property SelectedIndexRule() As Integer
        Get
            Return m_SelectedIndexRule
        End Get
    End Property

    Public Property AngleElbow() As Double
        Get
            Return Me.m_AngleElbow
        End Get
        Set(ByVal value As Double)
            Me.m_AngleElbow = value
        End Set
    End Property

    Public Property RotateAxeZ() As Boolean
        Get
            Return Me.m_RotateAxeZ
        End Get
        Set(ByVal value As Boolean)
            Me.m_RotateAxeZ = value
        End Set
    End Property

    Public Property RotateAxePipe() As Boolean
        Get
            Return Me.m_RotateAxePipe
        End Get
        Set(ByVal value As Boolean)
            Me.m_RotateAxePipe = value
        End Set
    End Property
#End Region

#Region " Private "

    ''' <summary>
    ''' Values live under HKEY_CURRENT_USER, in the key named by AddinVersion and the section
    ''' ROLLINGOFFSET. The defaults are 0 (Rb_Standard), 2 (the 45° item) and 45°. The value name
    ''' "m_CheckedIndexAngle" has to stay as it is, or stored choices are no longer read back.
    ''' </summary>
    Private Sub GetRegValues()
        ' obtenir les valeurs de la base de registre
        m_CheckedIndex = CsRegistre.GetRegDword(RegRootKey.HKEY_CURRENT_USER, Me.AddinVersion, "ROLLINGOFFSET", "CheckedIndex", 0, False)
        m_CheckedIndexAngle = CsRegistre.GetRegDword(RegRootKey.HKEY_CURRENT_USER, Me.AddinVersion, "ROLLINGOFFSET", "m_CheckedIndexAngle", 2, False)
        m_AngleElbow = CsRegistre.GetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.AddinVersion, "ROLLINGOFFSET", "AngleElbow", 45, False)
    End Sub

    ''' <summary>
    ''' The key, section and value names must match GetRegValues exactly, or the next load falls
    ''' back to the defaults.
    ''' </summary>
    Private Sub SetRegValues()
        CsRegistre.SetRegDword(RegRootKey.HKEY_CURRENT_USER, Me.AddinVersion, "ROLLINGOFFSET", "CheckedIndex", m_CheckedIndex, False)
        CsRegistre.SetRegDword(RegRootKey.HKEY_CURRENT_USER, Me.AddinVersion, "ROLLINGOFFSET", "m_CheckedIndexAngle", m_CheckedIndexAngle, False)
        CsRegistre.SetRegDouble(RegRootKey.HKEY_CURRENT_USER, Me.AddinVersion, "ROLLINGOFFSET", "AngleElbow", Me.m_AngleElbow, False)

    End Sub

    ''' <summary>
    ''' Runs alongside Btn_Click for the same OK click; the values are written here before Close.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Me.SetRegValues()
        Me.Close()
    End Sub

    Private Sub ChpOtherAngle_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChpOtherAngle.ValueChanged
        ' The editor is enabled only at OptAngleElbow position 5, so user edits reach here only
        ' then; values set by SetValues also arrive here.
        m_AngleElbow = ChpOtherAngle.Value
    End Sub

    Private Sub OptAngleElbow_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptAngleElbow.ValueChanged
        ' An item valued 0 stands for a free angle read from ChpOtherAngle. For example, checking
        ' an item valued 30 stores 30, while a 0 item stores whatever the editor shows.
        If CDbl(OptAngleElbow.Value) = 0 Then
            m_AngleElbow = ChpOtherAngle.Value
        Else
            m_AngleElbow = OptAngleElbow.Value
        End If
        m_CheckedIndexAngle = OptAngleElbow.CheckedIndex
        ' The enable test uses the checked position, not the item value, so it is independent of
        ' the value-0 test above.
        ChpOtherAngle.Enabled = m_CheckedIndexAngle = 5

    End Sub

    Private Sub RadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles Rb_Standard.CheckedChanged, Rb_Fittings.CheckedChanged
        Dim m_RadioButton As RadioButton = DirectCast(sender, RadioButton)
        ' Both buttons raise this on every change, one unchecking and one checking; only the
        ' button now checked stores its TabIndex.
        If m_RadioButton.Checked Then m_CheckedIndex = m_RadioButton.TabIndex
        ' Reapplies the stored angle and angle position after each option change.
        Me.SetValues()
    End Sub

    ''' <summary>
    ''' Returns the TabIndex of the checked radio button in GrpOptions, or -1 when none is checked;
    ''' if several are checked, the last one in control order wins.
    ''' </summary>
    Private Function GetOption() As Integer
        Dim result As Integer = -1
        For Each ctrl As Control In GrpOptions.Controls
            If TypeOf ctrl Is RadioButton Then
                Dim radiobutton As RadioButton = DirectCast(ctrl, RadioButton)
                If radiobutton.Checked Then result = radiobutton.TabIndex
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Checks every button whose TabIndex equals m_CheckedIndex and unchecks the rest, so a stored
    ''' index matching no button leaves all unchecked. Each change raises
    ''' RadioButton_CheckedChanged.
    ''' </summary>
    Private Sub SetOption()
        For Each ctrl As Control In GrpOptions.Controls
            If TypeOf ctrl Is RadioButton Then
                Dim radiobutton As RadioButton = DirectCast(ctrl, RadioButton)
                radiobutton.Checked = radiobutton.TabIndex = m_CheckedIndex
            End If
        Next
    End Sub

    Private Sub SetValues()

        ' The editor is filled before the position is set, so if the new position raises
        ' ValueChanged on a value-0 item, the stored angle is read back from the editor.
        Me.ChpOtherAngle.Value = Me.m_AngleElbow
        Me.OptAngleElbow.CheckedIndex = Me.m_CheckedIndexAngle
        Me.ChpOtherAngle.Enabled = Me.m_CheckedIndexAngle = 5

    End Sub

#Region " Pipe type "

    ''' <summary>
    ''' Matches pipe types by element Id, and the last match wins; returns that position, or -1 for
    ''' no match or an empty list. The argument must not be Nothing when the list has entries, since
    ''' its Id is read.
    ''' </summary>
    Private Function SetPipeType(ByVal SelectPipeType As PipeType) As Integer
        Dim index As Integer = -1
        If Not m_ListPipeTypes Is Nothing AndAlso m_ListPipeTypes.Count > 0 Then
            Dim i As Integer = 0
            For Each typeItem As PipeTypeItem In m_ListPipeTypes
                If typeItem.PipeType.Id.Equals(SelectPipeType.Id) Then
                    m_PipeTypeName = typeItem.PipeTypeName
                    LblPipeType.Text = typeItem.PipeTypeName
                    LblPipeType.Appearance.Image = typeItem.Image
                    index = i
                End If
                i += 1
            Next
        End If

        Return index
    End Function

    Private Sub SetListElbows(ByVal PipeType As PipeType, ByVal Filter As Boolean)
        Cb_ListElbows.Items.Clear()
        ' Filter True requests elbows usable for multiple planes only (MultiPlane); False also
        ' accepts MultiPlaneOrUnknow.
        Me.m_ListPipeElbow = PipePreferencesUtils.GetPipeElbowsInGroupType(Me.m_Doc, PipeType, RoutingPreferenceRuleGroupType.Elbows, IIf(Filter, CanBeUsedFor.MultiPlane, CanBeUsedFor.MultiPlaneOrUnknow))

        Dim blankItem As New Infragistics.Win.ValueListItem(Nothing)
        If Not m_ListPipeElbow Is Nothing AndAlso m_ListPipeElbow.Count > 0 Then
            Dim itemCount As Integer = 1
            Dim m_Item As Infragistics.Win.ValueListItem
            For Each elbowItem As PipeElbowItem In m_ListPipeElbow
                m_Item = New Infragistics.Win.ValueListItem(elbowItem)
                ' Entries are numbered from 1: the second elbow shows "(2)", a tab and the family
                ' name, then a new line, a tab and the description.
                m_Item.DisplayText = "(" & itemCount.ToString & ") " & vbTab & elbowItem.FamilyName & vbCrLf & vbTab & elbowItem.Description

                With m_Item.Appearance
                    .Image = elbowItem.Image
                    .ImageVAlign = Infragistics.Win.VAlign.Middle
                    .ImageHAlign = Infragistics.Win.HAlign.Left
                    .ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Centered
                End With
                Me.Cb_ListElbows.Items.Add(m_Item)
                itemCount += 1
            Next
        End If

        ' Selects the first entry after each rebuild, which Btn_Click maps to Undefined.
        Cb_ListElbows.SelectedIndex = 0

    End Sub

#End Region

#End Region

End Class
