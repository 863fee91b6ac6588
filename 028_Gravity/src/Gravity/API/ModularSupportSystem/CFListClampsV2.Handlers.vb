' Loads the collected family types into the form's dataset tables and handles the grid, tab,
' button, check box and numeric events that choose which family and type serve as the default,
' large-diameter and small-diameter clamp for pipes, ducts and formwork. A click or selection in
' either grid ends in SetSelectedValues. The assignment buttons then copy m_SelectedFamilyId,
' m_SelectedFamilySymbolId and the status label text into the slot for their category and call
' SetAutoDiameter. The grid and tab handlers do nothing until m_FormLoaded is set. The public
' properties read and write the same fields the buttons fill, and the defaults button raises
' SetDefaultSettings after the user confirms.
Option Compare Text

Imports System.IO
Imports Autodesk.Revit.DB
Imports Gravity.API.Common

Namespace Gravity.API.ModularSupportSystem
Partial Public Class CFListClampsV2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds one row per distinct family, although m_CollFamilySymbol holds one item per type.
    ''' Rows.Contains searches the table's primary key, so TableFamily must be keyed on IdFamily;
    ''' without a key ADO.NET throws MissingPrimaryKeyException. For example, three types from two
    ''' families give two rows.
    ''' </summary>
    Private Sub SetDatasFamily()

        Dim oTableFamily As DataTable = DataSet.Tables("TableFamily")

        ' An empty collection leaves the table unchanged.
        If (m_CollFamilySymbol.Count > 0) Then

            For Each FamilySymbolItem As FamilySymbolItem In m_CollFamilySymbol
                Dim oRowFamily As DataRow = oTableFamily.NewRow

                oRowFamily.Item("IdFamily") = FamilySymbolItem.IdFamily.IntegerValue
                oRowFamily.Item("FamilyName") = FamilySymbolItem.FamilyName
                ' The row and its image bytes are built before the duplicate check, so a row for
                ' an already-listed family is built and then dropped without being added.
                oRowFamily.Item("PreviewImage") = ConvertToByteArray(FamilySymbolItem.Image)

                If oTableFamily.Rows.Contains(FamilySymbolItem.IdFamily.IntegerValue) = False Then

                    oTableFamily.Rows.Add(oRowFamily)
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds one row per type with no duplicate check; IdFamily ties each type row to its family row
    ''' in TableFamily.
    ''' </summary>
    Private Sub SetDatasFamilySymbol()

        Dim oTableFamilySymbol As DataTable = DataSet.Tables("TableFamilySymbol")

        If (m_CollFamilySymbol.Count > 0) Then

            For Each FamilySymbolItem As FamilySymbolItem In m_CollFamilySymbol
                Dim oRowFamilySymbol As DataRow = oTableFamilySymbol.NewRow

                oRowFamilySymbol.Item("IdFamily") = FamilySymbolItem.IdFamily.IntegerValue
                oRowFamilySymbol.Item("IdFamilySymbol") = FamilySymbolItem.IdFamilySymbol.IntegerValue
                oRowFamilySymbol.Item("FamilySymbolName") = FamilySymbolItem.FamilySymbolName
                oRowFamilySymbol.Item("Model") = FamilySymbolItem.Model
                oRowFamilySymbol.Item("Description") = FamilySymbolItem.Description

                oTableFamilySymbol.Rows.Add(oRowFamilySymbol)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Encodes the bitmap as BMP into an in-memory stream; ToArray copies the written bytes, so the
    ''' array stays valid after the stream is disposed.
    ''' </summary>
    Private Function ConvertToByteArray(value As Bitmap) As Byte()
        Dim result As Byte()
        Using ms As New MemoryStream
            value.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
            result = ms.ToArray
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Hit-tests the click point and walks up the UI element tree to find out whether a column
    ''' header was clicked.
    ''' </summary>
    Private Sub Grid_MouseClick(ByVal sender As Object,
            ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridFamilySymbol.MouseClick
        'determine the element under the mouse when the click occurred
        Dim grid = TryCast(sender, Infragistics.Win.UltraWinGrid.UltraGrid)
        If grid Is Nothing Then Exit Sub
        ' The null-conditional yields Nothing when the layout has no UI element, so the loop below
        ' is skipped and column stays Nothing.
        Dim element = grid.DisplayLayout.UIElement?.ElementFromPoint(e.Location)

        'search up the element hierarchy for a column-header element,
        'stopping when we reach the ancestor grid element
        Dim column As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        Do While element IsNot Nothing
            Dim headerElement = TryCast(element, Infragistics.Win.UltraWinGrid.HeaderUIElement)
            ' Header elements can also belong to bands or groups; only a column header sets column
            ' and stops the walk.
            If headerElement IsNot Nothing AndAlso
                    TryCast(headerElement.Header,
                    Infragistics.Win.UltraWinGrid.ColumnHeader) IsNot Nothing Then
                column = TryCast(headerElement.GetContext(
                    GetType(Infragistics.Win.UltraWinGrid.UltraGridColumn)),
                    Infragistics.Win.UltraWinGrid.UltraGridColumn)
                Exit Do

            End If
            element = element.Parent
        Loop

        'if the user clicked on a column header,
        'select the active row
        If column IsNot Nothing Then
            ' A header click does not select a row by itself, so the active row is selected again
            ' and the selection check below still finds a row.
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grid.Rows
                If row.IsActiveRow Then
                    row.Selected = True
                End If
            Next
        End If

        ' The apply buttons are updated only once the form has finished loading; before that only
        ' the selected values are refreshed.
        If grid.Selected.Rows.Count > 0 Then
            SetSelectedValues()
            If m_FormLoaded Then
                EnabledBtnApply(GridFamilySymbol.Selected.Rows.Count > 0)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Makes the first selected family row the active row, selects the first row of the type grid,
    ''' then refreshes the selected values.
    ''' </summary>
    Private Sub GridFamily_AfterSelectChange(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles GridFamily.AfterSelectChange
        If m_FormLoaded Then
            Dim a As Integer = GridFamily.Selected.Rows.Count
            Dim b As Integer = GridFamily.Selected.Cells.Count
            Dim c As Integer = GridFamily.Selected.Columns.Count
            If a > 0 Then
                If (Not GridFamily.Selected.Rows(0) Is Nothing) Then
                    GridFamily.ActiveRow = GridFamily.Selected.Rows(0)

                    'Se déplacer dans la table des symboles
                    If (GridFamilySymbol.Rows.Count > 0) Then
                        ' When the type grid is empty, no type is selected, but SetSelectedValues
                        ' still runs.
                        GridFamilySymbol.Rows(0).Selected = True
                    End If
                    SetSelectedValues()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the first selected type row active before SetSelectedValues runs, so the active row
    ''' matches the selection.
    ''' </summary>
    Private Sub GridFamilySymbol_AfterSelectChange(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles GridFamilySymbol.AfterSelectChange
        If m_FormLoaded Then
            Dim a As Integer = GridFamilySymbol.Selected.Rows.Count
            Dim b As Integer = GridFamilySymbol.Selected.Cells.Count
            Dim c As Integer = GridFamilySymbol.Selected.Columns.Count
            If a > 0 Then

                If (Not GridFamilySymbol.Selected.Rows(0) Is Nothing) Then
                    GridFamilySymbol.ActiveRow = GridFamilySymbol.Selected.Rows(0)

                    If a > 0 Then
                        SetSelectedValues()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns on or off the three assignment buttons of the visible tab only; the buttons on the
    ''' other tabs keep their state until their tab is shown. For example, on the DuctClamps tab
    ''' with no type selected, the duct buttons and OK are disabled and the pipe buttons stay as
    ''' they were. The keys must match the tab keys exactly.
    ''' </summary>
    Private Sub EnabledBtnApply(ByVal bEnabled As Boolean)
        Dim strTabselected As String = TabOptions.SelectedTab.Key

        Select Case strTabselected
            Case "PipeClamps"
                BtnPipeDefault.Enabled = bEnabled
                BtnPipeAutoBig.Enabled = bEnabled
                BtnPipeAutoSmall.Enabled = bEnabled

            Case "DuctClamps"
                BtnDuctDefault.Enabled = bEnabled
                BtnDuctAutoBig.Enabled = bEnabled
                BtnDuctAutoSmall.Enabled = bEnabled

            Case "FormworkClamps"
                BtnFormworkDefault.Enabled = bEnabled
                BtnFormworkAutoBig.Enabled = bEnabled
                BtnFormworkAutoSmall.Enabled = bEnabled

        End Select

        BtnOk.Enabled = bEnabled
        ' SetAutoDiameter runs on every call, whatever the tab key is.
        SetAutoDiameter()
    End Sub

    ''' <summary>
    ''' Switching tabs re-applies the enabled state, because EnabledBtnApply only updates the
    ''' buttons of the tab that is now selected.
    ''' </summary>
    Private Sub TabOptions_SelectedTabChanged(sender As Object, e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles TabOptions.SelectedTabChanged
        If m_FormLoaded Then
            EnabledBtnApply(GridFamilySymbol.Selected.Rows.Count > 0)
        End If
    End Sub


    ''' <summary>
    ''' Stores the current selection as the pipe default. The field copies StatusLabel at the moment
    ''' of the click, so it shows whatever the label held then.
    ''' </summary>
    Private Sub BtnPipeDefault_Click(sender As Object, e As EventArgs) Handles BtnPipeDefault.Click
        ChpPipeDefault.Text = StatusLabel.Text
        m_PipeDefaultFamilyId = m_SelectedFamilyId
        m_PipeDefaultFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    ''' <summary>
    ''' The "Big" button fills the Up fields and the "Small" button fills the Dw fields.
    ''' </summary>
    Private Sub BtnPipeAutoBig_Click(sender As Object, e As EventArgs) Handles BtnPipeAutoBig.Click
        ChpPipeAutoBig.Text = StatusLabel.Text
        m_PipeAutoDiameterUpFamilyId = m_SelectedFamilyId
        m_PipeAutoDiameterUpFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    Private Sub BtnPipeAutoSmall_Click(sender As Object, e As EventArgs) Handles BtnPipeAutoSmall.Click
        ChpPipeAutoSmall.Text = StatusLabel.Text
        m_PipeAutoDiameterDwFamilyId = m_SelectedFamilyId
        m_PipeAutoDiameterDwFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    ''' <summary>
    ''' Copies the large-diameter value into the small-diameter field, so both fields end up equal.
    ''' For example, entering 100 sets both fields to 100 and m_PipeAutoBigDiameter to 100.0.
    ''' </summary>
    Private Sub ChpPipeDiameterBig_ValueChanged(sender As Object, e As EventArgs) Handles ChpPipeDiameterBig.ValueChanged
        ChpPipeDiameterSmall.Value = ChpPipeDiameterBig.Value
        m_PipeAutoBigDiameter = CDbl(ChpPipeDiameterBig.Value)
        SetAutoDiameter()
    End Sub

    ''' <summary>
    ''' Only stores the flag; unlike the other handlers it does not call SetAutoDiameter.
    ''' </summary>
    Private Sub CkPipeUseAutoDiameter_CheckedChanged(sender As Object, e As EventArgs) Handles CkPipeUseAutoDiameter.CheckedChanged
        m_PipeAutoDiameterOn = CkPipeUseAutoDiameter.Checked
    End Sub

    ''' <summary>
    ''' Gives callers access to the duct small-diameter type id that BtnDuctAutoSmall_Click fills.
    ''' </summary>
    Public Property DuctAutoDiameterDwFamilySymbolId() As Integer
        Get
            Return m_DuctAutoDiameterDwFamilySymbolId
        End Get
        Set(value As Integer)
            m_DuctAutoDiameterDwFamilySymbolId = value
        End Set
    End Property
    Public Property DuctAutoBigDiameter() As Double
        Get
            Return m_DuctAutoBigDiameter
        End Get
        Set(value As Double)
            m_DuctAutoBigDiameter = value
        End Set
    End Property
    ''' <summary>
    ''' Does the same as the pipe buttons, but for the duct slots.
    ''' </summary>
    Private Sub BtnDuctDefault_Click(sender As Object, e As EventArgs) Handles BtnDuctDefault.Click
        ChpDuctDefault.Text = StatusLabel.Text
        m_DuctDefaultFamilyId = m_SelectedFamilyId
        m_DuctDefaultFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    Private Sub BtnDuctAutoBig_Click(sender As Object, e As EventArgs) Handles BtnDuctAutoBig.Click
        ChpDuctAutoBig.Text = StatusLabel.Text
        m_DuctAutoDiameterUpFamilyId = m_SelectedFamilyId
        m_DuctAutoDiameterUpFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    Private Sub BtnDuctAutoSmall_Click(sender As Object, e As EventArgs) Handles BtnDuctAutoSmall.Click
        ChpDuctAutoSmall.Text = StatusLabel.Text
        m_DuctAutoDiameterDwFamilyId = m_SelectedFamilyId
        m_DuctAutoDiameterDwFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    ''' <summary>
    ''' Keeps the duct small-diameter field equal to the large one and stores the value as a Double.
    ''' </summary>
    Private Sub ChpDuctDiameterBig_ValueChanged(sender As Object, e As EventArgs) Handles ChpDuctDiameterBig.ValueChanged
        ChpDuctDiameterSmall.Value = ChpDuctDiameterBig.Value
        m_DuctAutoBigDiameter = CDbl(ChpDuctDiameterBig.Value)
        SetAutoDiameter()
    End Sub

    Private Sub CkDuctUseAutoDiameter_CheckedChanged(sender As Object, e As EventArgs) Handles CkDuctUseAutoDiameter.CheckedChanged
        m_DuctAutoDiameterOn = CkDuctUseAutoDiameter.Checked
    End Sub

    ''' <summary>
    ''' The formwork properties read and write the fields the formwork buttons fill, so a caller can
    ''' preload them before showing the form and read them back afterwards.
    ''' </summary>
    Public Property FormworkDefaultFamilyId() As Integer
        Get
            Return m_FormworkDefaultFamilyId
        End Get
        Set(value As Integer)
            m_FormworkDefaultFamilyId = value
        End Set
    End Property

    Public Property FormworkDefaultFamilySymbolId() As Integer
        Get
            Return m_FormworkDefaultFamilySymbolId
        End Get
        Set(value As Integer)
            m_FormworkDefaultFamilySymbolId = value
        End Set
    End Property

    ''' <summary>
    ''' None of the handlers here set the name, model and description fields; only these properties
    ''' and code outside this file change them.
    ''' </summary>
    Public Property FormworkDefaultFamilyName() As String
        Get
            Return m_FormworkDefaultFamilyName
        End Get
        Set(value As String)
            m_FormworkDefaultFamilyName = value
        End Set
    End Property

    Public Property FormworkDefaultFamilySymbolName() As String
        Get
            Return m_FormworkDefaultFamilySymbolName
        End Get
        Set(value As String)
            m_FormworkDefaultFamilySymbolName = value
        End Set
    End Property

    Public Property FormworkDefaultModel() As String
        Get
            Return m_FormworkDefaultModel
        End Get
        Set(value As String)
            m_FormworkDefaultModel = value
        End Set
    End Property

    Public Property FormworkDefaultDescription() As String
        Get
            Return m_FormworkDefaultDescription
        End Get
        Set(value As String)
            m_FormworkDefaultDescription = value
        End Set
    End Property

    Public Property FormworkAutoDiameterUpFamilyId() As Integer
        Get
            Return m_FormworkAutoDiameterUpFamilyId
        End Get
        Set(value As Integer)
            m_FormworkAutoDiameterUpFamilyId = value
        End Set
    End Property

    Public Property FormworkAutoDiameterDwFamilyId() As Integer
        Get
            Return m_FormworkAutoDiameterDwFamilyId
        End Get
        Set(value As Integer)
            m_FormworkAutoDiameterDwFamilyId = value
        End Set
    End Property

    Public Property FormworkAutoDiameterOn() As Boolean
        Get
            Return m_FormworkAutoDiameterOn
        End Get
        Set(value As Boolean)
            m_FormworkAutoDiameterOn = value
        End Set
    End Property

    Public Property FormworkAutoDiameterUpFamilySymbolId() As Integer
        Get
            Return m_FormworkAutoDiameterUpFamilySymbolId
        End Get
        Set(value As Integer)
            m_FormworkAutoDiameterUpFamilySymbolId = value
        End Set
    End Property

    Public Property FormworkAutoDiameterDwFamilySymbolId() As Integer
        Get
            Return m_FormworkAutoDiameterDwFamilySymbolId
        End Get
        Set(value As Integer)
            m_FormworkAutoDiameterDwFamilySymbolId = value
        End Set
    End Property

    Public Property FormworkAutoBigDiameter() As Double
        Get
            Return m_FormworkAutoBigDiameter
        End Get
        Set(value As Double)
            m_FormworkAutoBigDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the current selection as the formwork default, in the same way as the pipe and duct
    ''' buttons.
    ''' </summary>
    Private Sub BtnFormworkDefault_Click(sender As Object, e As EventArgs) Handles BtnFormworkDefault.Click

        ChpFormworkDefault.Text = StatusLabel.Text
        m_FormworkDefaultFamilyId = m_SelectedFamilyId
        m_FormworkDefaultFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()

    End Sub

    Private Sub BtnFormworkAutoBig_Click(sender As Object, e As EventArgs) Handles BtnFormworkAutoBig.Click
        ChpFormworkAutoBig.Text = StatusLabel.Text
        m_FormworkAutoDiameterUpFamilyId = m_SelectedFamilyId
        m_FormworkAutoDiameterUpFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    Private Sub BtnFormworkAutoSmall_Click(sender As Object, e As EventArgs) Handles BtnFormworkAutoSmall.Click
        ChpFormworkAutoSmall.Text = StatusLabel.Text
        m_FormworkAutoDiameterDwFamilyId = m_SelectedFamilyId
        m_FormworkAutoDiameterDwFamilySymbolId = m_SelectedFamilySymbolId
        SetAutoDiameter()
    End Sub

    ''' <summary>
    ''' Keeps the formwork small-diameter field equal to the large one.
    ''' </summary>
    Private Sub ChpFormworkDiameterBig_ValueChanged(sender As Object, e As EventArgs) Handles ChpFormworkDiameterBig.ValueChanged
        ChpFormworkDiameterSmall.Value = ChpFormworkDiameterBig.Value
        m_FormworkAutoBigDiameter = CDbl(ChpFormworkDiameterBig.Value)
        SetAutoDiameter()
    End Sub

    Private Sub CkFormworkUseAutoDiameter_CheckedChanged(sender As Object, e As EventArgs) Handles CkFormworkUseAutoDiameter.CheckedChanged
        m_FormworkAutoDiameterOn = CkFormworkUseAutoDiameter.Checked
    End Sub

    ''' <summary>
    ''' Has the same signature as the handler that SetDefaultSettings subscribers receive.
    ''' </summary>
    Public Delegate Sub SetDefaultSettingsEventHandler(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Asks for confirmation first; choosing No changes nothing. If no handler is attached,
    ''' RaiseEvent does nothing.
    ''' </summary>
    Private Sub BtnDefaultValues_Click(sender As Object, e As EventArgs) Handles BtnDefaultValues.Click
        Dim Selection = MessageBox.Show("Voulez-vous vraiment redéfinir les valeurs par défaut ?.",
                                        "Valeurs par défaut",
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question)
        If Selection = System.Windows.Forms.DialogResult.Yes Then
            RaiseEvent SetDefaultSettings(Me, New EventArgs())
        End If


    End Sub
End Class
End Namespace
