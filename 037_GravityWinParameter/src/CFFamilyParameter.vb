' Option Compare Text makes the string comparisons in this form case-insensitive, including the
' match against the stored table dimension. The dialog edits two values: a bitmask built from
' checked union items, and a table dimension picked from a list. The caller sets the properties
' before showing the form. Form_Load copies those values into the controls and only then sets
' m_FormLoaded. Check and selection events write the recomputed values and formulas back into the
' fields, and the caller reads them through the same properties after the form closes.
Option Compare Text

' Nom FIC  : CFFamilyParameter.vb

Public Class CFFamilyParameter

#Region " Variables "

    ''' <summary>
    ''' Stays False while Form_Load fills the list box, so the selection handler does not overwrite
    ''' the stored value and formula during that fill.
    ''' </summary>
    Private m_FormLoaded As Boolean
    Private m_AddinVersion As String
    Private m_UnionsMayBe_Value As Integer
    Private m_UnionsMayBe_Expression As String
    Private m_TableDim_Value As String
    Private m_TableDim_Expression As String
    ''' <summary>
    ''' Must hold a non-null list before the form loads, because both the property setter and
    ''' TableDim_SetValues read its Count.
    ''' </summary>
    Private m_TableDim_list As IList(Of String)

#End Region

#Region " Payload "

    Public Sub New(ByVal AddInVersion As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        m_AddinVersion = AddInVersion

    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Union boxes are filled first, then the table list; the flag is raised last so that the
        ' selection change during the fill is ignored.
        UnionsMayBe_SetValues(m_UnionsMayBe_Value)
        TableDim_SetValues(TableDim_Value)
        m_FormLoaded = True

    End Sub

#End Region

#Region " Accessors "

    Public Property UnionsMayBe_Value As Integer
        Get
            Return m_UnionsMayBe_Value
        End Get
        Set(value As Integer)
            m_UnionsMayBe_Value = value
        End Set
    End Property
    Public Property UnionsMayBe_Expression As String
        Get
            Return m_UnionsMayBe_Expression
        End Get
        Set(value As String)
            m_UnionsMayBe_Expression = value
        End Set
    End Property

    Public Property TableDim_Value As String
        Get
            Return m_TableDim_Value
        End Get
        Set(value As String)
            m_TableDim_Value = value
        End Set
    End Property

    Public Property TableDim_Expression As String
        Get
            Return m_TableDim_Expression
        End Get
        Set(value As String)
            m_TableDim_Expression = value
        End Set
    End Property

    Public Property TableDim_list As IList(Of String)
        Get
            Return m_TableDim_list
        End Get
        Set(value As IList(Of String))
            m_TableDim_list = value
            ' An empty list leaves the list box and both text fields disabled.
            Lbx_TableDim.Enabled = m_TableDim_list.Count > 0
            Chp_TableDim_Formula.Enabled = m_TableDim_list.Count > 0
            Chp_TableDim_Value.Enabled = m_TableDim_list.Count > 0
        End Set
    End Property
#End Region

#Region " Methods "


    ''' <summary>
    ''' Both buttons only call Close; the fields already hold whatever the events last computed.
    ''' </summary>
    Private Sub BtnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOk.Click

        Close()

    End Sub
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        Close()

    End Sub


    ''' <summary>
    ''' ItemCheck fires before the item's state changes, so the clicked item is read from e.NewValue
    ''' and the others from GetItemCheckState. Item i (i ≥ 1) adds 2^(i-1). With items 1 and 3
    ''' checked, the value is 1 + 4 = 5 and the formula is "0+1+4".
    ''' </summary>
    Private Sub Cbk_UnionsMayBe_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles Cbk_UnionMayBe.ItemCheck

        ' ON interdit de décocher la premiere case...
        If e.Index = 0 Then e.NewValue = CheckState.Checked

        Chp_UnionsMaybe_Formula.Text = String.Empty
        ' Starting at "0" keeps the formula a valid sum even when nothing past item 0 is checked.
        Dim UnionsMayBe_Expression As String = "0"

        Dim UnionMayBe_Value As Integer = 0
        For i As Integer = 1 To Cbk_UnionMayBe.Items.Count - 1
            If e.Index = i Then
                If e.NewValue = CheckState.Checked Then
                    UnionMayBe_Value += CInt(2 ^ (i - 1))
                    UnionsMayBe_Expression += "+" + (2 ^ (i - 1)).ToString
                End If
            Else
                If Cbk_UnionMayBe.GetItemCheckState(i) = CheckState.Checked Then
                    UnionMayBe_Value += CInt(2 ^ (i - 1))
                    UnionsMayBe_Expression += "+" + (2 ^ (i - 1)).ToString
                End If
            End If
        Next i

        m_UnionsMayBe_Expression = UnionsMayBe_Expression
        m_UnionsMayBe_Value = UnionMayBe_Value

        Chp_UnionsMaybe_Formula.Text = UnionsMayBe_Expression
        Chp_UnionsMaybe_Value.Text = UnionMayBe_Value.ToString

    End Sub

    ''' <summary>
    ''' Recomputes from the settled check states once the list loses focus, using the same bit
    ''' weights as the ItemCheck handler.
    ''' </summary>
    Private Sub Cbk_UnionsMayBe_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cbk_UnionMayBe.Validated

        Chp_UnionsMaybe_Formula.Text = String.Empty
        Dim UnionsMayBe_Expression As String = "0"

        Dim UnionMayBe_Value As Integer = 0
        For i As Integer = 1 To Cbk_UnionMayBe.Items.Count - 1
            If Cbk_UnionMayBe.GetItemCheckState(i) = CheckState.Checked Then
                UnionMayBe_Value += CInt(2 ^ (i - 1))
                UnionsMayBe_Expression += "+" + (2 ^ (i - 1)).ToString
            End If
        Next i

        m_UnionsMayBe_Expression = UnionsMayBe_Expression
        m_UnionsMayBe_Value = UnionMayBe_Value

        Chp_UnionsMaybe_Formula.Text = UnionsMayBe_Expression
        Chp_UnionsMaybe_Value.Text = UnionMayBe_Value.ToString

    End Sub

    ''' <summary>
    ''' Decodes Value bit by bit, with bit i-1 driving item i. For Value 6, item 1 (weight 1) stays
    ''' unchecked while items 2 and 3 are checked, giving the formula "0+2+4". Bits beyond the item
    ''' count are ignored. The member fields are not written here.
    ''' </summary>
    Private Sub UnionsMayBe_SetValues(ByVal Value As Integer)

        Dim UnionsMayBe_Expression As String = "0"

        Dim UnionMayBe_Value As Integer = 0
        Dim pow As Integer = 0

        ' Une union de type AUCUN est toujours écrit...
        Cbk_UnionMayBe.SetItemChecked(0, True)

        For i As Integer = 1 To Cbk_UnionMayBe.Items.Count - 1
            pow = CInt(2 ^ (i - 1))
            Cbk_UnionMayBe.SetItemChecked(i, (pow And Value) = pow)
            If (pow And Value) = pow Then
                UnionMayBe_Value += CInt(2 ^ (i - 1))
                UnionsMayBe_Expression += "+" + (2 ^ (i - 1)).ToString
            End If
        Next i

        Chp_UnionsMaybe_Formula.Text = UnionsMayBe_Expression
        Chp_UnionsMaybe_Value.Text = UnionMayBe_Value.ToString

    End Sub

    Private Sub GetValues()

    End Sub

    ''' <summary>
    ''' Adds every list entry and selects the last one equal to the stored value, or none (-1) if
    ''' nothing matches. An empty list leaves the controls untouched.
    ''' </summary>
    Private Sub TableDim_SetValues(ByVal Value As String)
        If m_TableDim_list.Count > 0 Then
            Dim CurrentListBoxIndex As Integer = -1
            For i As Integer = 0 To m_TableDim_list.Count - 1
                If m_TableDim_list.Item(i) = m_TableDim_Value Then
                    CurrentListBoxIndex = i
                End If
                Lbx_TableDim.Items.Add(m_TableDim_list.Item(i))
            Next
            ' This raises SelectedIndexChanged, which does nothing yet because m_FormLoaded is
            ' still False.
            Lbx_TableDim.SelectedIndex = CurrentListBoxIndex
            Chp_TableDim_Value.Text = m_TableDim_Value
            Chp_TableDim_Formula.Text = m_TableDim_Expression
        End If

    End Sub


    ''' <summary>
    ''' After load, picking an entry such as L1 sets the value to L1 and the formula to "L1" with
    ''' quotes, and stores both in the fields.
    ''' </summary>
    Private Sub Lbx_TableDim_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lbx_TableDim.SelectedIndexChanged

        If m_FormLoaded = True Then
            Chp_TableDim_Value.Text = Lbx_TableDim.Text
            Chp_TableDim_Formula.Text = ControlChars.Quote + Lbx_TableDim.Text + ControlChars.Quote
            m_TableDim_Value = Chp_TableDim_Value.Text
            m_TableDim_Expression = Chp_TableDim_Formula.Text
        End If

    End Sub

#End Region


End Class
