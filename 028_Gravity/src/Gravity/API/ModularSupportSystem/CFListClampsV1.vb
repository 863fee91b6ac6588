' Dialog for choosing a pipe clamp from two grids, one of families and one of family symbols, both
' filled from CollFamilySymbol, and for setting an auto-diameter rule made of an Up clamp, a Dw
' clamp and one diameter value. The caller assigns CollFamilySymbol and the PipeDefault and
' PipeAutoDiameter properties before the form loads. Load fills the data tables, preselects the
' rows whose ids match the defaults, and copies the active rows into the default and selected
' fields. Selection handlers do nothing until m_FormLoaded is set at the end of Load, and only on
' the SelectClamps tab do they also rewrite the defaults. Option Compare Text makes string
' comparisons here case-insensitive, including the Select Case on tab keys.
Option Compare Text

Imports Gravity.API.Common
Imports Gravity.API.DataExtention
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports Infragistics.Win

Namespace Gravity.API.ModularSupportSystem
Public Class CFListClampsV1

#Region "Attributes"
    ''' <summary>
    ''' Gate for the AfterSelectChange handlers: they do nothing while this is False, so row
    ''' selection made by code during Load or a tab switch does not overwrite the fields.
    ''' </summary>
    Private m_FormLoaded As Boolean
    ''' <summary>
    ''' Must be assigned through CollFamilySymbol before the form loads, because SetDatasFamily
    ''' reads Count on it and would throw on Nothing.
    ''' </summary>
    Private m_CollFamilySymbol As List(Of FamilySymbolItem)
    ''' <summary>
    ''' The Selected fields mirror the active grid rows and are refreshed on every selection change.
    ''' -1 and empty strings mean nothing has been chosen yet.
    ''' </summary>
    Private m_SelectedFamilyId As Integer = -1
    Private m_SelectedFamilySymbolId As Integer = -1
    Private m_SelectedFamilyName As String = String.Empty
    Private m_SelectedFamilySymbolName As String = String.Empty
    Private m_SelectedModel As String = String.Empty
    Private m_SelectedDescription As String = String.Empty

    ''' <summary>
    ''' The PipeDefault fields are seeded by the caller and rewritten from the active rows during
    ''' Load and whenever a selection changes while the SelectClamps tab is current.
    ''' </summary>
    Private m_PipeDefaultFamilyId As Integer = -1
    Private m_PipeDefaultFamilySymbolId As Integer = -1
    Private m_PipeDefaultFamilyName As String = String.Empty
    Private m_PipeDefaultFamilySymbolName As String = String.Empty
    Private m_PipeDefaultModel As String = String.Empty
    Private m_PipeDefaultDescription As String = String.Empty
    ''' <summary>
    ''' Auto-diameter assignments, where -1 means unassigned. SetAutoDiameter enables CkUseDiameter
    ''' as soon as any of these four differs from -1.
    ''' </summary>
    Private m_PipeAutoDiameterUpFamilyId As Integer = -1
    Private m_PipeAutoDiameterDwFamilyId As Integer = -1
    Private m_PipeAutoDiameterUpFamilySymbolId As Integer = -1
    Private m_PipeAutoDiameterDwFamilySymbolId As Integer = -1
    Private m_PipeAutoDiameterOn As Boolean
    ''' <summary>
    ''' One value shared by both numeric editors. ChpUpDiameter_ValueChanged keeps it in step with
    ''' ChpUpDiameter.
    ''' </summary>
    Private m_PipeAutoBigDiameter As Double = 20

#End Region

#Region "Methods"
    Private Sub CFListClamp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load

        ' The tables must be filled before any row selection, because SelectFamilyRow and the
        ' fallbacks below look at the grid rows.
        SetDatasFamily()
        SetDatasFamilySymbol()

        TabOptions.Tabs(0).Selected = True

        If GridFamily.Rows.Count > 0 Then

            StatusLabel.Text = "..."

            ' Tries to select the rows matching the caller's default ids. If none match, the first
            ' rows are selected below instead.
            SelectFamilyRow()

            If GridFamily.Selected.Rows.Count = 0 Then
                GridFamily.Rows(0).Selected = True
            End If

            If GridFamilySymbol.Selected.Rows.Count = 0 AndAlso GridFamilySymbol.Rows.Count > 0 Then
                GridFamilySymbol.Rows(0).Selected = True
            End If

            ' Defaults are read from the active rows first, then the same rows are copied into the
            ' selected fields. A grid with no active row leaves its fields at the caller's values.
            SetDefaultValues()
            SetSelectedValues()

            ' Shows the prompt only when both the default description is empty and the default
            ' symbol id is -1.
            If m_PipeDefaultDescription = String.Empty And m_PipeDefaultFamilySymbolId = -1 Then
                StatusLabel.Text = "Définissez les colliers à utiliser par défaut..."
            Else
                StatusLabel.Text = String.Format("{0} : {1} ({2})", StatusDescription(m_PipeDefaultDescription), _
                                                 m_PipeDefaultFamilySymbolName, m_PipeDefaultFamilySymbolId)
            End If

        End If

        ' Runs even when the family grid is empty, so CkUseDiameter still reflects any
        ' auto-diameter ids the caller supplied.
        SetAutoDiameter()

        Dim familyIsSelected As Boolean = GridFamilySymbol.Selected.Rows.Count > 0
        BtnOk.Enabled = familyIsSelected

        ' Set last, so the row selections made above did not run the AfterSelectChange handlers.
        m_FormLoaded = True

    End Sub

    ''' <summary>
    ''' Descriptions of up to 35 characters pass unchanged. Longer ones are cut before the first
    ''' comma, dropping that comma; with no comma they keep 30 characters. "..." is appended.
    ''' Example: 40 characters with a comma at index 12 gives the first 12 characters plus "...".
    ''' </summary>
    Private Function StatusDescription(ByVal Description As String) As String
        Dim iSub As Integer
        Dim extendedDesc As String = Description

        ' A comma at index 0 yields just "...", and a Nothing description throws here.
        If Description.Length > 35 Then
            If Description.Contains(",") = True Then
                iSub = Description.IndexOf(",")
                extendedDesc = Description.Substring(0, iSub) + "..."
            Else
                extendedDesc = Description.Substring(0, 30) + "..."
            End If
        End If

        Return extendedDesc
    End Function

    Private Sub SelectFamilyRow()
        ' Every row is compared with the default id, and ActiveRow is set to the first selected
        ' row. Exceptions, for example from CInt on a cell that cannot convert, are caught and
        ' ignored, which leaves the selection as far as it got.
        Try

            Dim rowEnum As RowEnumerator = GridFamily.Rows.GetEnumerator()
            Dim row As UltraGridRow
            While rowEnum.MoveNext()
                row = rowEnum.Current
                If CInt(row.Cells("IdFamily").Value) = _
                m_PipeDefaultFamilyId Then
                    GridFamily.Rows(row.Index).Selected = True
                    GridFamily.ActiveRow = GridFamily.Selected.Rows(0)
                End If
            End While

            ' The symbol grid is scanned over all of its rows by symbol id alone, independent of
            ' which family row matched.
            Dim rowEnumSymbol As RowEnumerator = GridFamilySymbol.Rows.GetEnumerator()
            While rowEnumSymbol.MoveNext()
                Dim rowSymbol As UltraGridRow = rowEnumSymbol.Current
                If CInt(rowSymbol.Cells("IdFamilySymbol").Value) = _
                m_PipeDefaultFamilySymbolId Then
                    GridFamilySymbol.Rows(rowSymbol.Index).Selected = True
                    GridFamilySymbol.ActiveRow = GridFamilySymbol.Selected.Rows(0)
                End If
            End While

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Ids come from the cell Value and names from the cell Text. When a grid has no active row,
    ''' its fields keep their previous values.
    ''' </summary>
    Private Sub SetSelectedValues()

        If GridFamily.ActiveRow IsNot Nothing Then
            m_SelectedFamilyId = CInt(GridFamily.ActiveRow.Cells("IdFamily").Value)
            m_SelectedFamilyName = GridFamily.ActiveRow.Cells("FamilyName").Text
        End If

        If GridFamilySymbol.ActiveRow IsNot Nothing Then
            m_SelectedFamilySymbolId = CInt(GridFamilySymbol.ActiveRow.Cells("IdFamilySymbol").Value)
            m_SelectedFamilySymbolName = GridFamilySymbol.ActiveRow.Cells("FamilySymbolName").Text
            m_SelectedModel = GridFamilySymbol.ActiveRow.Cells("Model").Text
            m_SelectedDescription = GridFamilySymbol.ActiveRow.Cells("Description").Text
        End If

    End Sub

    ''' <summary>
    ''' Same copy as SetSelectedValues but into the PipeDefault fields, then pushes the
    ''' auto-diameter state into the controls.
    ''' </summary>
    Private Sub SetDefaultValues()

        If GridFamily.ActiveRow IsNot Nothing Then
            m_PipeDefaultFamilyId = CInt(GridFamily.ActiveRow.Cells("IdFamily").Value)
            m_PipeDefaultFamilyName = GridFamily.ActiveRow.Cells("FamilyName").Text
        End If

        If GridFamilySymbol.ActiveRow IsNot Nothing Then
            m_PipeDefaultFamilySymbolId = CInt(GridFamilySymbol.ActiveRow.Cells("IdFamilySymbol").Value)
            m_PipeDefaultFamilySymbolName = GridFamilySymbol.ActiveRow.Cells("FamilySymbolName").Text
            m_PipeDefaultModel = GridFamilySymbol.ActiveRow.Cells("Model").Text
            m_PipeDefaultDescription = GridFamilySymbol.ActiveRow.Cells("Description").Text
        End If

        'Set Auto-Diameter Data
        ChpClampToUpDiameter.Text = GetFamilySymbolNameById(m_PipeAutoDiameterUpFamilySymbolId)
        ' Looks up the Up and Dw display names from CollFamilySymbol by symbol id. An id of -1, 0
        ' or one not in the list shows empty text.
        ChpClampToDwDiameter.Text = GetFamilySymbolNameById(m_PipeAutoDiameterDwFamilySymbolId)
        CkUseDiameter.Checked = m_PipeAutoDiameterOn
        ChpUpDiameter.Value = m_PipeAutoBigDiameter
        ' Both editors show the single shared value, so they always start equal.
        ChpDwDiameter.Value = m_PipeAutoBigDiameter

    End Sub

    Private Sub SetAutoDiameter()
        ' Example: only the Up symbol id assigned (say 12) with the other three at -1 makes the
        ' inner And False, so the checkbox is enabled. It ignores m_PipeAutoDiameterOn and the
        ' diameter value.
        CkUseDiameter.Enabled = Not (m_PipeAutoDiameterUpFamilyId = -1 And m_PipeAutoDiameterDwFamilyId = -1 And _
                                     m_PipeAutoDiameterUpFamilySymbolId = -1 And _
                                     m_PipeAutoDiameterDwFamilySymbolId = -1)
    End Sub

    Private Function GetFamilyNameById(ByVal Id As Integer) As String
        Dim familyName As String = String.Empty

        ' Both -1 and 0 count as no id and return an empty string. Otherwise the first item with
        ' that family id supplies the name.
        If Id <> -1 And Id <> 0 Then
            Dim index As Integer = m_CollFamilySymbol.FindIndex(Function(e) e.IdFamily.IntegerValue = Id)
            If index <> -1 Then
                familyName = m_CollFamilySymbol.Item(index).FamilyName
            End If
        End If

        Return familyName
    End Function

    Private Function GetFamilySymbolNameById(ByVal Id As Integer) As String
        Dim familySymbolName As String = String.Empty

        If Id <> -1 And Id <> 0 Then
            ' Returns the name of the first item whose symbol id matches, or an empty string when
            ' none does.
            Dim index As Integer = m_CollFamilySymbol.FindIndex(Function(e) e.IdFamilySymbol.IntegerValue = Id)
            If index <> -1 Then
                familySymbolName = m_CollFamilySymbol.Item(index).FamilySymbolName
            End If
        End If

        Return familySymbolName
    End Function

    ''' <summary>
    ''' Load reads this list, so it has to be set before the form is shown.
    ''' </summary>
    Public Property CollFamilySymbol() As List(Of FamilySymbolItem)
        Set(ByVal value As List(Of FamilySymbolItem))
            m_CollFamilySymbol = value
        End Set
        Get
            Return m_CollFamilySymbol
        End Get
    End Property

    ''' <summary>
    ''' The Selected properties expose the last active rows and can be read once the dialog closes.
    ''' </summary>
    Public Property SelectedFamilySymbolId() As Integer
        Set(ByVal value As Integer)
            m_SelectedFamilySymbolId = value
        End Set
        Get
            Return m_SelectedFamilySymbolId
        End Get
    End Property

    Public Property SelectedFamilyId() As Integer
        Set(ByVal value As Integer)
            m_SelectedFamilyId = value
        End Set
        Get
            Return m_SelectedFamilyId
        End Get
    End Property

    Public Property SelectedFamilySymboleName() As String
        Set(ByVal value As String)
            m_SelectedFamilySymbolName = value
        End Set
        Get
            Return m_SelectedFamilySymbolName
        End Get
    End Property

    Public Property SelectedModel() As String
        Set(ByVal value As String)
            m_SelectedModel = value
        End Set
        Get
            Return m_SelectedModel
        End Get
    End Property

    Public Property SelectedDescription() As String
        Set(ByVal value As String)
            m_SelectedDescription = value
        End Set
        Get
            Return m_SelectedDescription
        End Get
    End Property

    Public Property SelectedFamilyName() As String
        Set(ByVal value As String)
            m_SelectedFamilyName = value
        End Set
        Get
            Return m_SelectedFamilyName
        End Get
    End Property

    ''' <summary>
    ''' Load uses the incoming default ids to preselect rows, then replaces all PipeDefault values
    ''' with what the active rows hold.
    ''' </summary>
    Public Property PipeDefaultFamilyId() As Integer
        Set(ByVal value As Integer)
            m_PipeDefaultFamilyId = value
        End Set
        Get
            Return m_PipeDefaultFamilyId
        End Get
    End Property

    Public Property PipeDefaultFamilySymbolId() As Integer
        Set(ByVal value As Integer)
            m_PipeDefaultFamilySymbolId = value
        End Set
        Get
            Return m_PipeDefaultFamilySymbolId
        End Get
    End Property

    Public Property PipeDefaultFamilyName() As String
        Set(ByVal value As String)
            m_PipeDefaultFamilyName = value
        End Set
        Get
            Return m_PipeDefaultFamilyName
        End Get
    End Property

    Public Property PipeDefaultFamilySymbolName() As String
        Set(ByVal value As String)
            m_PipeDefaultFamilySymbolName = value
        End Set
        Get
            Return m_PipeDefaultFamilySymbolName
        End Get
    End Property

    Public Property PipeDefaultModel() As String
        Set(ByVal value As String)
            m_PipeDefaultModel = value
        End Set
        Get
            Return m_PipeDefaultModel
        End Get
    End Property

    Public Property PipeDefaultDescription() As String
        Set(ByVal value As String)
            m_PipeDefaultDescription = value
        End Set
        Get
            Return m_PipeDefaultDescription
        End Get
    End Property

    ''' <summary>
    ''' Auto-diameter properties, where -1 means unassigned. The Up and Dw pairs are set from the
    ''' current selection by BtnUpDiameter and BtnDwDiameter.
    ''' </summary>
    Public Property PipeAutoDiameterUpFamilyId() As Integer
        Set(ByVal value As Integer)
            m_PipeAutoDiameterUpFamilyId = value
        End Set
        Get
            Return m_PipeAutoDiameterUpFamilyId
        End Get
    End Property

    Public Property PipeAutoDiameterDwFamilyId() As Integer
        Set(ByVal value As Integer)
            m_PipeAutoDiameterDwFamilyId = value
        End Set
        Get
            Return m_PipeAutoDiameterDwFamilyId
        End Get
    End Property

    Public Property PipeAutoDiameterOn() As Boolean
        Set(ByVal value As Boolean)
            m_PipeAutoDiameterOn = value
        End Set
        Get
            Return m_PipeAutoDiameterOn
        End Get
    End Property

    Public Property PipeAutoDiameterUpFamilySymbolId() As Integer
        Set(ByVal value As Integer)
            m_PipeAutoDiameterUpFamilySymbolId = value
        End Set
        Get
            Return m_PipeAutoDiameterUpFamilySymbolId
        End Get
    End Property

    Public Property PipeAutoDiameterDwFamilySymbolId() As Integer
        Set(ByVal value As Integer)
            m_PipeAutoDiameterDwFamilySymbolId = value
        End Set
        Get
            Return m_PipeAutoDiameterDwFamilySymbolId
        End Get
    End Property

    Public Property PipeAutoBigDiameter() As Double
        Set(ByVal value As Double)
            m_PipeAutoBigDiameter = value
        End Set
        Get
            Return m_PipeAutoBigDiameter
        End Get
    End Property

    Private Sub SetDatasFamily()

        ' Items that share a family id produce one family row. Rows.Contains looks up the primary
        ' key, so TableFamily needs a primary key on IdFamily or the call throws.
        Dim tableFamily As DataTable = Me.DataSet.Tables("TableFamily")
        Dim row As DataRow

        If m_CollFamilySymbol.Count > 0 Then
            For Each item As FamilySymbolItem In m_CollFamilySymbol
                With item
                    row = tableFamily.NewRow
                    row.Item("IdFamily") = .IdFamily.IntegerValue
                    row.Item("FamilyName") = .FamilyName
                    ' The image is converted for every item, including duplicates that are then
                    ' discarded. Only the first item of each family supplies the preview.
                    row.Item("PreviewImage") = ConvertToByteArray(.Image)
                    If Not tableFamily.Rows.Contains(.IdFamily.IntegerValue) Then
                        tableFamily.Rows.Add(row)
                    End If
                End With
            Next
        End If

    End Sub

    Private Sub SetDatasFamilySymbol()

        ' Unlike SetDatasFamily, this adds one row per item with no duplicate check.
        Dim tableFamilySymbol As DataTable = Me.DataSet.Tables("TableFamilySymbol")
        Dim row As DataRow

        If m_CollFamilySymbol.Count > 0 Then
            For Each item As FamilySymbolItem In m_CollFamilySymbol
                With item
                    row = tableFamilySymbol.NewRow
                    row.Item("IdFamily") = .IdFamily.IntegerValue
                    row.Item("IdFamilySymbol") = .IdFamilySymbol.IntegerValue
                    row.Item("FamilySymbolName") = .FamilySymbolName
                    row.Item("Model") = .Model
                    row.Item("Description") = .Description
                    tableFamilySymbol.Rows.Add(row)
                End With
            Next
        End If

    End Sub

    ''' <summary>
    ''' Encodes the bitmap as BMP into a memory stream and returns its bytes. An item whose Image is
    ''' Nothing throws here.
    ''' </summary>
    Private Function ConvertToByteArray(ByVal value As System.Drawing.Bitmap) As Byte()
        Dim b As Byte()
        Using ms As New MemoryStream()
            value.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
            b = ms.ToArray()
        End Using

        Return b
    End Function

    Private Sub Grid_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles GridFamilySymbol.MouseClick
        Dim grid As UltraGrid = TryCast(sender, UltraGrid)

        If (grid IsNot Nothing) Then
            ' Hit-tests the click point, then walks up the element parents to find whether the
            ' click landed on a column header.
            Dim elem As Infragistics.Win.UIElement = grid.DisplayLayout.UIElement?.ElementFromPoint(e.Location)
            Dim col As UltraGridColumn = Nothing

            While (elem IsNot Nothing)
                Dim hdrElem As HeaderUIElement = TryCast(elem, HeaderUIElement)
                If (hdrElem IsNot Nothing AndAlso TypeOf hdrElem.Header Is ColumnHeader) Then

                    col = TryCast(hdrElem.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridColumn)), UltraGridColumn)
                    Exit While
                End If

                elem = elem.Parent
            End While

            ' After a column header click, the active row is selected again so the selection stays
            ' on it.
            If (col IsNot Nothing) Then
                Dim rowEnum As RowEnumerator = grid.Rows.GetEnumerator()

                While (rowEnum.MoveNext())
                    Dim row As UltraGridRow = CType(rowEnum.Current, UltraGridRow)

                    If (row.IsActiveRow) Then
                        row.Selected = True
                    End If
                End While
            End If
        End If
    End Sub

    Private Sub GridFamily_AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs) _
    Handles GridFamily.AfterSelectChange

        ' Ignored until Load has finished and while a SelectClamps tab switch re-selects rows.
        If m_FormLoaded Then

            Dim nSelectedRows As Integer = Me.GridFamily.Selected.Rows.Count
            Dim nSelectedCells As Integer = Me.GridFamily.Selected.Cells.Count
            Dim nSelectedCols As Integer = Me.GridFamily.Selected.Columns.Count

            If (nSelectedRows > 0) Then
                If GridFamily.Selected.Rows(0) IsNot Nothing Then
                    ' The first selected row becomes active so SetSelectedValues and
                    ' SetDefaultValues read it.
                    GridFamily.ActiveRow = GridFamily.Selected.Rows(0)
                    SetSelectedValues()

                    ' On the AutoDiameter tab only the selected fields change, so the defaults
                    ' stay put while Up and Dw clamps are being picked.
                    Select Case TabOptions.SelectedTab.Key
                        Case "SelectClamps"
                            SetDefaultValues()
                        Case "AutoDiameter"
                    End Select

                    If GridFamilySymbol.Rows.Count > 0 Then
                        ' A family change starts the symbol grid back at its first row.
                        GridFamilySymbol.Rows(0).Selected = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub GridFamilySymbol_AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs) _
    Handles GridFamilySymbol.AfterSelectChange

        If m_FormLoaded Then

            Dim nSelectedRows As Integer = Me.GridFamilySymbol.Selected.Rows.Count
            Dim nSelectedCells As Integer = Me.GridFamilySymbol.Selected.Cells.Count
            Dim nSelectedCols As Integer = Me.GridFamilySymbol.Selected.Columns.Count

            If (nSelectedRows > 0) Then

                If GridFamilySymbol.Selected.Rows(0) IsNot Nothing Then
                    ' Making the selected row active is what lets SetSelectedValues see the new
                    ' symbol.
                    GridFamilySymbol.ActiveRow = GridFamilySymbol.Selected.Rows(0)

                    If (nSelectedRows > 0) Then
                        SetSelectedValues()

                        Select Case TabOptions.SelectedTab.Key
                            Case "SelectClamps"
                                SetDefaultValues()
                            Case "AutoDiameter"
                        End Select

                        ' This text, for example "Collier : C50 (12)" for description Collier,
                        ' name C50 and id 12, is what the Up and Dw buttons copy into their
                        ' fields.
                        StatusLabel.Text = String.Format("{0} : {1} ({2})", StatusDescription(m_SelectedDescription), _
                                                         m_SelectedFamilySymbolName, m_SelectedFamilySymbolId)

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub TabOptions_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) _
    Handles TabOptions.SelectedTabChanged

        If m_FormLoaded Then
            Select Case e.Tab.Key
                Case "SelectClamps"
                    BtnAnnuler.Enabled = True
                    ' The gate is dropped while default rows are re-selected, so the handlers do
                    ' not fire, then the selected fields are refreshed from those rows.
                    m_FormLoaded = False
                    SelectFamilyRow()
                    SetSelectedValues()
                    m_FormLoaded = True
                    BtnOk.Enabled = GridFamilySymbol.Selected.Rows.Count > 0
                Case "AutoDiameter"
                    ' OK and Cancel are both disabled while the AfterDiameter tab is shown and are
                    ' re-enabled when SelectClamps is chosen again.
                    BtnOk.Enabled = False
                    BtnAnnuler.Enabled = False
            End Select
        End If
    End Sub

    Private Sub BtnUpDiameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles BtnUpDiameter.Click
        ' Assigns the current selection as the Up clamp. The display copies the status text and
        ' the ids come from the Selected fields.
        ChpClampToUpDiameter.Text = StatusLabel.Text
        m_PipeAutoDiameterUpFamilyId = m_SelectedFamilyId
        m_PipeAutoDiameterUpFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    Private Sub BtnDwDiameter_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles BtnDwDiameter.Click
        ' Same as the Up button but fills the Dw clamp.
        ChpClampToDwDiameter.Text = StatusLabel.Text
        m_PipeAutoDiameterDwFamilyId = m_SelectedFamilyId
        m_PipeAutoDiameterDwFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    Private Sub ChpUpDiameter_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ChpUpDiameter.ValueChanged
        ' The Dw editor mirrors the Up editor, and the stored value follows the Up editor only.
        ChpDwDiameter.Value = ChpUpDiameter.Value
        m_PipeAutoBigDiameter = CDbl(ChpUpDiameter.Value)
        SetAutoDiameter()
    End Sub

    Private Sub CkUseDiameter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles CkUseDiameter.CheckedChanged
        ' Only records the flag. Whether the box can be changed depends on SetAutoDiameter.
        m_PipeAutoDiameterOn = CkUseDiameter.Checked
    End Sub

#End Region


End Class
End Namespace
