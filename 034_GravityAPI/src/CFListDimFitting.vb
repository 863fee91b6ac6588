' Presents each row of a supplied DataTable as one entry in a single-column list so the user can
' pick one row. The table is given to the constructor, and the list is built from it when the form
' loads. Each entry keeps its source DataRow. When the selection changes, that row is stored and
' exposed through SelectedItem for the caller to read after the dialog closes. The OK button is
' enabled only when there is at least one row.
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win

Public Class CFListDimFitting
    Private m_FormLoaded As Boolean
    Private m_AddinVersion As String
    Private m_TableDim As DataTable

    Public Sub New(ByVal TableDim As DataTable)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Load and SetList both read this table, so it must not be Nothing by the time the form
        ' loads.
        m_TableDim = TableDim
        '
    End Sub
    Private Sub CFDlgChangeUnion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        With Me.ListView

            .View = UltraListViewStyle.List
            .ViewSettingsList.MultiColumn = False
            .ViewSettingsList.ImageSize = New Size
        End With

        Me.SetList()

        ' An empty table leaves nothing to choose, so OK stays disabled and only cancel remains
        ' usable.
        BtnOk.Enabled = m_TableDim.Rows.Count > 0

        m_FormLoaded = True
        '
    End Sub
    Private m_ColumnCount As Integer
    Private m_SelectedItem As DataRow
    '
    Public ReadOnly Property SelectedItem As DataRow
        Get
            Return m_SelectedItem
        End Get
    End Property
    '
    Public Sub SetList()
        '
        Me.ListView.Items.Clear()

        Dim Style1 As New Infragistics.Win.Appearance
        Style1.BackColor = Color.White
        Style1.BorderColor = Color.Silver

        Dim Style2 As New Infragistics.Win.Appearance
        Style2.BackColor = Color.FromArgb(224, 224, 224)
        Style2.BorderColor = Color.Silver

        Dim index As Integer
        If m_TableDim.Rows.Count > 0 Then

            m_ColumnCount = m_TableDim.Columns.Count
            For Each drow As DataRow In m_TableDim.Rows
                ' The item key is the running index, which starts at 0 and rises by one per row,
                ' so keys are unique.
                Dim oItem As New UltraListViewItem(index.ToString)

                ' All columns are joined with hyphens; for example, a row of "A", 10, "mm" becomes
                ' "A-10-mm", and a one-column row shows just its value.
                Dim oValue As String = drow(0).ToString
                For j As Integer = 1 To m_ColumnCount - 1
                    oValue = oValue & "-" & drow(j).ToString
                Next
                oItem.Value = oValue
                ' The row is kept on the item so the selection handler can return it without a
                ' lookup.
                oItem.Tag = drow

                'Add the item
                oItem.Appearance.BackColor = Color.White

                Me.ListView.Items.Add(oItem)
                index += 1
                '
            Next

            'Appearance
            For index = 0 To m_TableDim.Rows.Count - 1
                Dim oItem As UltraListViewItem = Me.ListView.Items(index)
                ' Even positions get the white style and odd positions the grey one, which gives
                ' striped rows.
                If (index Mod 2 = 0) Then
                    oItem.Appearance = Style1
                Else
                    oItem.Appearance = Style2
                End If
            Next

            Me.ListView.Select()
            ' The first item is activated and selected; the row-count check above guarantees that
            ' Items(0) exists.
            Me.ListView.Items(0).Activate()
            Me.ListView.SelectedItems.Add(Me.ListView.Items(0))

        End If
        '
    End Sub
    '
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Me.Close()

    End Sub
    '
    Private Sub BtnAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAnnuler.Click
        Me.Close()

    End Sub

    Private Sub ListView_ItemSelectionChanged(sender As Object, e As ItemSelectionChangedEventArgs) Handles ListView.ItemSelectionChanged
        Dim oListView As UltraListView = CType(sender, UltraListView)

        ' Only the first selected item is used, and an empty selection resets SelectedItem to
        ' Nothing.
        If e.SelectedItems.Count > 0 Then
            m_SelectedItem = CType(e.SelectedItems(0).Tag, DataRow)
        Else
            m_SelectedItem = Nothing
        End If

    End Sub
End Class
