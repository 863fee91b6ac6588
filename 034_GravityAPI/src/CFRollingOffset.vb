' Dialog for rolling offset options: the user picks an option by radio button, an elbow fitting
' from the pipe type's routing preferences, an elbow angle, and display and rotation checkboxes.
' The caller sets Doc, PipeType and ListPipeTypes before showing the form. Form_Load then restores
' the last option and ShowPlane from the current user's registry, shows the matching pipe type and
' builds the elbow list. Each control handler copies its value into a member field, and the caller
' reads those fields back through the properties once the form has closed. Only the OK path writes
' CheckedIndex and ShowPlane back to the registry.
Imports System
Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI

Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.RegistreUtils

Imports Gravity.API.RoutingPreference.Tools

Partial Public Class CFRollingOffset

    '=========================================================
    ' Events
    '=========================================================
    Public Event SelectPipeType(ByVal sender As Object, ByVal e As Integer)

    '=========================================================
    ' Member variables 
    '=========================================================

    Dim m_FormLoaded As Boolean
    ''' <summary>
    ''' Version key under which the ROLLINGOFFSET options are read and written in the registry.
    ''' </summary>
    Dim m_AddinVersion As String

    ''' <summary>
    ''' TabIndex of the checked radio button in GrpOptions. It is restored from and saved to the
    ''' registry, and it selects the branch SetValues takes.
    ''' </summary>
    Dim m_CheckedIndex As Integer

    ''' <summary>
    ''' Display name of the pipe type that SetPipeType matched in m_ListPipeTypes.
    ''' </summary>
    Dim m_PipeTypeName As String
    ''' <summary>
    ''' Key of the elbow last picked in Cb_ListElbows.
    ''' </summary>
    Dim m_SymbolName As String
    Dim m_PipeType As PipeType

    ''' <summary>
    ''' Document handed to the routing preference query when the elbow list is built.
    ''' </summary>
    Dim m_Doc As Document
    '  méthode de Modération des raccords
    Dim m_SelectedElbow As ChangeElbowType
    Dim m_SelectedPipe As Integer
    ''' <summary>
    ''' IndexRule of the elbow last picked in the list.
    ''' </summary>
    Dim m_SelectedIndexRule As Integer
    ''' <summary>
    ''' Original when the first list entry is selected at close, otherwise Specific (see Btn_Click).
    ''' </summary>
    Dim m_ChangeElbowType As ChangeElbowType

    ''' <summary>
    ''' Elbows returned for m_PipeType by the last SetListElbows call, in the same order as the
    ''' combo items.
    ''' </summary>
    Dim m_ListPipeElbow As List(Of PipeElbowItem)
    ''' <summary>
    ''' Pipe types searched by SetPipeType. Form_Load reads its Count, so it must be assigned before
    ''' the form loads.
    ''' </summary>
    Dim m_ListPipeTypes As List(Of PipeTypeItem)
    Dim m_PipeTypes As IEnumerable(Of PipeType)

    ''' <summary>
    ''' Elbow angle, taken from OptAngleElbow, or from ChpOtherAngle when OptAngleElbow is 0.
    ''' </summary>
    Dim m_AngleElbow As Double
    ''' <summary>
    ''' Checkbox states copied by their CheckedChanged handlers; of these, only ShowPlane is
    ''' persisted.
    ''' </summary>
    Dim m_ShowPlane As Boolean
    Dim m_RotateAxeZ As Boolean
    Dim m_RotateAxePipe As Boolean


    '=========================================================
    ' Constructors
    '=========================================================

    Public Sub New(ByVal AddinVersion As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        '--------------------------------------------------

        m_AddinVersion = AddinVersion

    End Sub

    '---------------------------------------------------------------------------
    ' Evènements Boutons
    '---------------------------------------------------------------------------
#Region "Evènements Main Form"

    ''' <summary>
    ''' Order matters here. The registry values must be read before SetOption checks the stored
    ''' radio button. m_FormLoaded must be set before SetListElbows, so that selecting index 0 there
    ''' runs the selection handler and records the first elbow's rule index and key.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetRegValues()
        Me.CkShowPlane.Checked = m_ShowPlane

        SetOption()

        Me.Cb_ListElbows.ValueList.ScaleItemImage = Infragistics.Win.ScaleImage.Never

        m_FormLoaded = True
        If m_ListPipeTypes.Count > 0 Then

            SetPipeType(m_PipeType)

            SetListElbows(m_PipeType, Me.Ck_Filter.Checked)

        End If

        ' The list is enabled only when there is a real choice; a list with one elbow or none
        ' stays disabled.
        Me.Cb_ListElbows.Enabled = m_ListPipeElbow.Count > 1

        ' Runs last so the chosen option can override the step above: options 0, 1 and 3 disable
        ' the list even when it holds several elbows.
        SetValues()


    End Sub

    ''' <summary>
    ''' Close Form by Ok / cancel button
    ''' </summary>
    Private Sub Btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnOk.Click, BtnCancel.Click

        Dim Elbow As PipeElbowItem = If(Me.Cb_ListElbows.SelectedItem Is Nothing, Nothing, Me.Cb_ListElbows.SelectedItem.DataValue)

        ' Index 0 is the first elbow, kept as the original; any other index means a specific
        ' elbow. This overrides the Specific value set by the selection handler. Cancel also runs
        ' this code, but only OK reaches BtnOk_Click, which saves the options.
        If Me.Cb_ListElbows.SelectedIndex = 0 Then

            m_ChangeElbowType = ChangeElbowType.Original

        Else

            m_ChangeElbowType = ChangeElbowType.Specific

        End If

        Me.Close()


    End Sub

    Private Sub Cb_ListElbows_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cb_ListElbows.SelectionChanged

        ' Skipped during load until m_FormLoaded is set, and whenever nothing is selected.
        If m_FormLoaded = True AndAlso Me.Cb_ListElbows.SelectedItem IsNot Nothing Then

            Dim Elbow As PipeElbowItem = Me.Cb_ListElbows.SelectedItem.DataValue

            m_SelectedIndexRule = Elbow.IndexRule

            m_ChangeElbowType = ChangeElbowType.Specific

            m_SymbolName = Elbow.Key
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the list: checked limits it to elbows usable in plan, unchecked takes them all.
    ''' Enabling here depends only on the elbow count, not on the chosen option.
    ''' </summary>
    Private Sub Ck_Filter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Ck_Filter.CheckedChanged

        If m_FormLoaded = True Then

            SetListElbows(m_PipeType, Me.Ck_Filter.Checked)

            Me.Cb_ListElbows.Enabled = m_ListPipeElbow.Count > 1

        End If

    End Sub

#End Region

    '=========================================================
    ' Properties 
    '=========================================================

#Region "Propriétés"

    ''' <summary>
    ''' Get or Set AddinVersion
    ''' </summary>
    Public Property AddinVersion() As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal value As String)
            m_AddinVersion = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set CheckedIndex
    ''' </summary>
    Public Property CheckedIndex() As Integer
        Get
            Return m_CheckedIndex
        End Get
        Set(ByVal value As Integer)
            m_CheckedIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set PipeTypeName
    ''' </summary>
    Public Property PipeTypeName() As String
        Get
            Return m_PipeTypeName
        End Get
        Set(ByVal value As String)
            m_PipeTypeName = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set SymbolName
    ''' </summary>
    Public Property SymbolName() As String
        Get
            Return m_SymbolName
        End Get
        Set(ByVal value As String)
            m_SymbolName = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set PipeType
    ''' </summary>
    Public Property PipeType() As Plumbing.PipeType
        Get
            Return m_PipeType
        End Get
        Set(ByVal value As PipeType)
            m_PipeType = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set SelectedPipe
    ''' </summary>
    Public Property SelectedPipe() As Integer
        Get
            Return m_SelectedPipe
        End Get
        Set(ByVal value As Integer)
            m_SelectedPipe = value
        End Set
    End Property

    ''' <summary>
    ''' Get SelectedElbow
    ''' </summary>
    Public ReadOnly Property SelectedElbow() As Gravity.API.RoutingPreference.Tools.PipeElbowItem
        Get
            ' Expects an item to be selected. With no selection, SelectedItem is Nothing and
            ' reading DataValue throws.
            Return Cb_ListElbows.SelectedItem.DataValue
        End Get

    End Property

    ''' <summary>
    ''' Get or Set ListPipeElbow
    ''' </summary>
    Public Property ListPipeElbow() As List(Of PipeElbowItem)
        Get
            Return m_ListPipeElbow
        End Get
        Set(ByVal value As List(Of PipeElbowItem))
            m_ListPipeElbow = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set Pipetypes
    ''' </summary>
    Public Property PipeTypes() As IEnumerable(Of PipeType)
        Get
            Return m_PipeTypes
        End Get
        Set(ByVal value As IEnumerable(Of PipeType))
            m_PipeTypes = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set ListPipeTypes
    ''' </summary>
    Public Property ListPipeTypes() As List(Of PipeTypeItem)
        Get
            Return m_ListPipeTypes
        End Get
        Set(ByVal value As List(Of PipeTypeItem))
            m_ListPipeTypes = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set Doc
    ''' </summary>
    Public Property Doc() As Document
        Get
            Return m_Doc
        End Get
        Set(ByVal value As Document)
            m_Doc = value
        End Set
    End Property

    ''' <summary>
    ''' Get SelectedIndex
    ''' </summary>
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            ' Returns -1 when nothing is selected and 0 for the first, original elbow.
            Return Cb_ListElbows.SelectedIndex
        End Get

    End Property

    ''' <summary>
    ''' Get or Set ChangeElbowType
    ''' </summary>
    Public Property ChangeElbowType() As ChangeElbowType
        Get
            Return m_ChangeElbowType
        End Get
        Set(ByVal value As ChangeElbowType)
            m_ChangeElbowType = value
        End Set
    End Property

    ''' <summary>
    ''' Get SelectedIndexRule
    ''' </summary>
    Public ReadOnly Property SelectedIndexRule() As Integer
        Get
            ' Set only by the elbow selection handler.
            Return m_SelectedIndexRule
        End Get
    End Property

    ''' <summary>
    ''' Get or Set AngleElbow
    ''' </summary>
    Public Property AngleElbow() As Double
        Get
            Return m_AngleElbow
        End Get
        Set(ByVal value As Double)
            m_AngleElbow = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set ShowPlane
    ''' </summary>
    Public Property ShowPlane() As Boolean
        Get
            Return m_ShowPlane
        End Get
        Set(ByVal value As Boolean)
            m_ShowPlane = value
        End Set
    End Property
    ''' <summary>
    ''' Get or Set RotateAxeZ
    ''' </summary>
    Public Property RotateAxeZ() As Boolean
        Get
            Return m_RotateAxeZ
        End Get
        Set(ByVal value As Boolean)
            m_RotateAxeZ = value
        End Set
    End Property

    ''' <summary>
    ''' Get or Set RotateAxePipe
    ''' </summary>
    Public Property RotateAxePipe() As Boolean
        Get
            Return m_RotateAxePipe
        End Get
        Set(ByVal value As Boolean)
            m_RotateAxePipe = value
        End Set
    End Property


#End Region

    '=========================================================
    ' Registry Functions 
    '=========================================================


    ''' <summary>
    ''' Récupére les valeurs de la base de registre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetRegValues()

        '------------------------------------------------------
        ' Get User Form Options
        '------------------------------------------------------

        m_CheckedIndex = CsRegistre.GetRegDword(RegRootKey.CurrentUser, AddinVersion, "ROLLINGOFFSET", "CheckedIndex", 0, False)

        ' Both options live under the ROLLINGOFFSET subkey of the add-in version key in the
        ' current user's hive.
        m_ShowPlane = CsRegistre.GetRegBool(RegRootKey.CurrentUser, m_AddinVersion, "ROLLINGOFFSET", "ShowPlane", False)

    End Sub

    ''' <summary>
    ''' Positionne les valeurs dans la base de registre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRegValues()

        '------------------------------------------------------
        ' Set User Form Options
        '------------------------------------------------------

        CsRegistre.SetRegDword(RegRootKey.CurrentUser, AddinVersion, "ROLLINGOFFSET", "CheckedIndex", m_CheckedIndex, False)

        ' Writes the same two values GetRegValues reads, so the next opening restores the last
        ' option and the plane checkbox.
        CsRegistre.SetRegBool(RegRootKey.CurrentUser, AddinVersion, "ROLLINGOFFSET", "ShowPlane", m_ShowPlane, False)

    End Sub

#Region "Méthodes Gestionnaire Option"

    ''' <summary>
    ''' A switch raises this handler twice, once for the button losing its check and once for the
    ''' one gaining it. Only the gaining button stores its TabIndex, while SetValues runs both
    ''' times.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged, RadioButton2.CheckedChanged, RadioButton1.CheckedChanged, RadioButton0.CheckedChanged
        ' The Handles list holds only radio buttons, so this cast succeeds for each sender.
        Dim rb As RadioButton = sender
        ' lorsque la case à cocher est cochée...
        If (rb.Checked) Then
            ' sauvegarder l'indice de la case à cocher...
            m_CheckedIndex = rb.TabIndex
        End If

        SetValues()

    End Sub

    ''' <summary>
    ''' OK also runs Btn_Click. This handler persists the options; Cancel does not.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click

        '------------------------------------------------------
        ' Set Option
        '------------------------------------------------------

        ' positionner les valeurs des options dans la base de registre
        SetRegValues()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns the TabIndex of the checked radio button in GrpOptions, or -1 when none is checked.
    ''' If several were checked, the last one in Controls order wins.
    ''' </summary>
    Private Function GetOption() As Integer

        '------------------------------------------------------
        ' récupération les données des radiobutten
        ' (seule l'une d'elles peut être cochée à la fois).
        '------------------------------------------------------


        ' Basé sur :
        ' - Indice de tabulation (un bouton radio doit avoir un indice de tabulation) ; et
        ' - Place sur le formulaire (le premier bouton radio est celui qui est le plus proche du haut, en partant de la gauche).
        ' Le bouton radio porte donc le premier indice
        ' (ouverture de l'option = case cochée).

        '------------------------------------------------------
        ' Récupération de l'option
        '------------------------------------------------------

        Dim The_Option As Integer = -1

        Dim RdbOptions As RadioButton     ' RadioButton Control

        ' Each control in GrpOptions is cast to RadioButton, so the group must hold only radio
        ' buttons or the loop throws InvalidCastException.
        For Each RdbOptions In GrpOptions.Controls

            If RdbOptions.Checked Then

                The_Option = RdbOptions.TabIndex
                ' TabIndex:  Gets or sets the tab order of the control within its container.

            End If

        Next

        Return The_Option

    End Function

    ''' <summary>
    ''' Inverse of GetOption: checks the button whose TabIndex equals m_CheckedIndex and unchecks
    ''' the rest. If the stored value matches no TabIndex, none is checked. Each change raises
    ''' RadioButton_CheckedChanged.
    ''' </summary>
    Private Sub SetOption()

        Dim RdbOptions As RadioButton     ' RadioButton Control


        For Each RdbOptions In GrpOptions.Controls

            RdbOptions.Checked = (RdbOptions.TabIndex = m_CheckedIndex)
            ' TabIndex:  Gets or sets the tab order of the control within its container.

        Next

    End Sub

#End Region

#Region "Méthodes Form Option"

    ''' <summary>
    ''' Only option 2 lets the user pick an elbow, and only when the list holds more than one.
    ''' Values outside 0 to 3 leave the list's enabled state as it was.
    ''' </summary>
    Private Sub SetValues()

        Select Case m_CheckedIndex
            Case 0, 1, 3

                Me.Cb_ListElbows.Enabled = False

            Case 2

                Me.Cb_ListElbows.Enabled = Me.Cb_ListElbows.Items.Count > 1

        End Select

    End Sub

    ''' <summary>
    ''' Linear search of m_ListPipeTypes by element Id. On a match it shows the type's name and
    ''' image in LblPipeType and returns its zero-based position; a match on the third item returns
    ''' 2. Returns -1 when the list is empty or nothing matches. If several items share the Id, the
    ''' last one wins. Form_Load ignores the returned value.
    ''' </summary>
    Private Function SetPipeType(SelectPipeType As Autodesk.Revit.DB.Plumbing.PipeType) As Integer

        Dim Index As Integer = -1

        If m_ListPipeTypes Is Nothing OrElse m_ListPipeTypes.Count = 0 Then
            Index = -1
        Else

            Dim id As Integer = 0

            For Each fi As PipeTypeItem In m_ListPipeTypes

                If fi.PipeType.Id.Equals(SelectPipeType.Id) Then

                    m_PipeTypeName = fi.PipeTypeName
                    LblPipeType.Text = fi.PipeTypeName

                    LblPipeType.Appearance.Image = fi.Image
                    Index = id
                End If

                id += 1

            Next

        End If

        Return Index

    End Function

    ''' <summary>
    ''' Rebuilds the combo from the Elbows rule group of the pipe type's routing preferences.
    ''' m_ListPipeElbow and the items stay in the same order, so an item index matches the list
    ''' index.
    ''' </summary>
    Private Sub SetListElbows(ByVal PipeType As PipeType, ByVal Filter As Boolean)

        Me.Cb_ListElbows.Items.Clear()

        ' The Filter flag maps to CanBeUsedFor.Plan when true and CanBeUsedFor.All when false.
        m_ListPipeElbow = Gravity.API.RoutingPreference.Tools.PipePreferencesUtils.GetPipeElbowsInGroupType(m_Doc, PipeType, RoutingPreferenceRuleGroupType.Elbows, CType(IIf(Filter, Gravity.API.RoutingPreference.Tools.CanBeUsedFor.Plan, Gravity.API.RoutingPreference.Tools.CanBeUsedFor.All), Gravity.API.RoutingPreference.Tools.CanBeUsedFor))

        Dim itm As New Infragistics.Win.ValueListItem(Nothing)

        If m_ListPipeElbow Is Nothing OrElse m_ListPipeElbow.Count = 0 Then
            itm = Nothing
        Else

            Dim id As Integer = 1

            For Each fi As PipeElbowItem In m_ListPipeElbow

                itm = New Infragistics.Win.ValueListItem(fi)
                ' Numbering starts at 1 while item indexes start at 0, so index 0 shows as "(1)".
                ' The text is the number, a tab and the family name, then a line break, a tab and
                ' the description.
                itm.DisplayText = "(" & id.ToString & ") " & vbTab & fi.FamilyName & vbCrLf & vbTab & fi.Description

                With itm.Appearance
                    .Image = fi.Image
                    .ImageVAlign = Infragistics.Win.VAlign.Bottom
                    .ImageHAlign = Infragistics.Win.HAlign.Center
                    .ImageBackgroundStyle = Infragistics.Win.ImageBackgroundStyle.Stretched

                End With

                Me.Cb_ListElbows.Items.Add(itm)

                id += 1

            Next

        End If

        ' Selecting index 0 raises SelectionChanged, so after load or a filter change the first
        ' elbow's rule index and key are recorded.
        Me.Cb_ListElbows.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Stores the typed angle every time it changes, whatever OptAngleElbow holds.
    ''' </summary>
    Private Sub ChpOtherAngle_ValueChanged(sender As Object, e As EventArgs) Handles ChpOtherAngle.ValueChanged

        m_AngleElbow = CDbl(ChpOtherAngle.Value)

    End Sub

    Private Sub OptAngleElbow_ValueChanged(sender As Object, e As EventArgs) Handles OptAngleElbow.ValueChanged

        ' A value of 0 defers to ChpOtherAngle. Example: OptAngleElbow at 45 gives 45; at 0, with
        ' ChpOtherAngle at 30, it gives 30.
        If CDbl(OptAngleElbow.Value) = 0 Then
            m_AngleElbow = CDbl(ChpOtherAngle.Value)
        Else
            m_AngleElbow = CDbl(OptAngleElbow.Value)
        End If

    End Sub

    ''' <summary>
    ''' Of the three checkboxes, only ShowPlane is saved to the registry, and only on OK.
    ''' </summary>
    Private Sub CkShowPlane_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CkShowPlane.CheckedChanged
        m_ShowPlane = CkShowPlane.Checked
    End Sub

    Private Sub CkRotateAxeZ_CheckedChanged(sender As Object, e As EventArgs) Handles CkRotateAxeZ.CheckedChanged
        m_RotateAxeZ = CkRotateAxeZ.Checked
    End Sub

    Private Sub CkRotateAxePipe_CheckedChanged(sender As Object, e As EventArgs) Handles CkRotateAxePipe.CheckedChanged
        m_RotateAxePipe = CkRotateAxePipe.Checked
    End Sub

#End Region

End Class
