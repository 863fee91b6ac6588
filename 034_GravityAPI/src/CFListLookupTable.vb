' Shows the rows of a DataTable supplied by the caller in a filterable grid, with adding and
' deleting rows turned off, and preselects the row that matches the part's current diameters. The
' caller sets DataSource, VersionNumber and ListDiameters before the form loads, because Form_Load
' reads all three. Form_Load loads the RAC_GAZ.csv lookup table and then binds the grid. Binding
' raises InitializeLayout, which picks the visible columns and sets the caption, and
' InitializeRow, which fills the extra Dim_2 column through GetDimGaz. GetCurrentDiameter then
' finds the row to activate. Each later filter change refreshes the row count in the caption.
Imports Gravity.WIN.Common
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Public Class CFListLookupTable

    Const quote As String = """"

    ''' <summary>
    ''' Table shown in the grid, supplied through DataSource. Its optional columns d to d4 decide
    ''' which columns are shown and whether Dim_2 gets filled.
    ''' </summary>
    Private m_DataSource As DataTable

    ''' <summary>
    ''' Lookup table read in Form_Load. GetDimGaz matches its "d" column and returns its "Diameter"
    ''' column. It stays Nothing until Form_Load runs.
    ''' </summary>
    Private m_GazDataTable As DataTable
    Private m_VersionNumber As String

    ''' <summary>
    ''' Diameters of the current part, in order. GetCurrentDiameter compares item 0 to 3 with grid
    ''' cells 1 to 4.
    ''' </summary>
    Private m_ListDiameters As List(Of Double)

    ''' <summary>
    ''' The lookup table must be loaded before the grid is bound, because binding raises
    ''' InitializeRow, which already calls GetDimGaz. If the order were swapped, every row would get
    ''' the "mm" fallback text.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'On définit dans quelle langue seront les textes standart des Grid du Framework
        Call Gravity.Win.Grids.Shared.GridRessources.SetResourceFrench()

        'On créé un objet "CsLookupDimGaz" pour fournir un objet DataTable
        Dim ObjetTableGaz As Gravity.WIN.Common.CsLookupDimGaz = New Gravity.WIN.Common.CsLookupDimGaz("RAC_GAZ.csv", m_VersionNumber)
        'On récupère les valeurs de la Table Gaz
        m_GazDataTable = ObjetTableGaz.DimGazDataTable
        ' Only the DataTable is kept in m_GazDataTable, so the reference to the loader object can
        ' be dropped.
        ObjetTableGaz = Nothing

        'On liste les diamètres gaz
        GridDiameter.DataSource = m_DataSource

        'Recherche du diamètre courant
        Dim CurrentRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        ' Returns Nothing when no row matches, and then the grid keeps its default active row.
        CurrentRow = GetCurrentDiameter()
        If Not (CurrentRow Is Nothing) Then
            ' The row is both made active and added to the selection, so it also gets the
            ' selected-row colours.
            GridDiameter.ActiveRow = CurrentRow
            GridDiameter.Selected.Rows.Add(CurrentRow)
        End If

    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click

        'La fermeture du Form provoquera le déchargement du standart Form donc aussi de cette Class
        Me.Close()

    End Sub

    ''' <summary>
    ''' Walks every cell of the given row. It returns the last cell whose Activated flag is set, or
    ''' Nothing when the row is Nothing or no cell is activated.
    ''' </summary>
    Private Function GetActiveCell(ActiveRow As UltraWinGrid.UltraGridRow) As UltraWinGrid.UltraGridCell

        GetActiveCell = Nothing

        If Not (ActiveRow Is Nothing) Then

            Dim Cell As UltraWinGrid.UltraGridCell

            Dim EnumCell As UltraWinGrid.CellEnumerator = ActiveRow.Cells.GetEnumerator()
            Do While (EnumCell.MoveNext())

                Cell = EnumCell.Current()

                If (Cell.Activated = True) Then
                    GetActiveCell = Cell
                End If

            Loop

        End If

    End Function

    ''' <summary>
    ''' Configuration de l'apparence du Grid
    ''' </summary>
    ''' <param name="GridBand"></param>
    ''' <remarks></remarks>
    Private Sub InitGridAppearance(ByVal GridBand As UltraWinGrid.UltraGridBand)
        ' Applies centred headers, a coloured selected row, grey alternate rows and a gradient
        ' hot-track style to the given band's Override.
        With GridBand.Override
            .HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .SelectedRowAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
            .SelectedRowAppearance.ForeColor = System.Drawing.Color.Red
            .RowAlternateAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
            With .HotTrackRowAppearance
                .BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
                .BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                .BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
                .BorderColor = System.Drawing.Color.Red
            End With
        End With
    End Sub

    Private Sub GridDiameter_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles GridDiameter.InitializeLayout
        ' The local band setup runs before the shared framework appearance, so any setting made by
        ' both ends up with the shared value. Any exception is shown in a message box instead of
        ' being passed to the grid.
        Try

            'Initialise l'apparence de l'objet
            Call Me.GridObjetInitBand_0(e.Layout.Bands(0))

            'Initialise l'apparence de tous les objets
            Call Gravity.Win.Grids.Shared.Apparence.SetGridAppearance(e.Layout.Bands(0))

            'Le défilement ne se fait pas colonne par colonne mais pixel par pixel
            e.Layout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
            'Le défilement se fait au dela de la dernière colonne visible
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill

            'L'affichage ne respecte pas les thèmes du windows courant pour utiliser la palette du Framework 
            CType(sender, UltraWinGrid.UltraGrid).UseOsThemes = Infragistics.Win.DefaultableBoolean.False

            'On actualise le Text du Grid
            SetTextGridObjet()

        Catch ex As Exception

            MessageBox.Show("Erreur lors de l'initialisation du Grid" + vbCrLf + ex.Message, "InitializeLayout", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Runs once per row as it is bound. The Dim_2 column it writes exists because
    ''' GridObjetInitBand_0 added it during InitializeLayout.
    ''' </summary>
    Private Sub GridDiameter_InitializeRow(sender As Object, e As InitializeRowEventArgs) Handles GridDiameter.InitializeRow

        'On teste si l'on est en diamètre ou profilé
        If m_DataSource.Columns.Contains("d2") = True Then

            'On récupère la valeur du rayon D2
            Dim GridRow As UltraGridRow = e.Row
            With GridRow
                ' The cell value is converted to Double on assignment. For example, a d2 of 12.5
                ' is sent to GetDimGaz, which returns the matching lookup label or "12.5mm".
                Dim D2 As Double = .Cells("d2").Value
                'On remplit la colonne avec le diamètre gaz correspondant
                .Cells("Dim_2").Value = GetDimGaz(D2)

            End With

        End If

    End Sub

    Private Sub GridDiameter_AfterSelectChange(sender As Object, e As AfterSelectChangeEventArgs) Handles GridDiameter.AfterSelectChange

        Dim ActiveRow As UltraGridRow = GridDiameter.ActiveRow

    End Sub

    ''' <summary>
    ''' Hides every bound column first and then shows only a whitelist: Dim_2, "No Article", and
    ''' whichever of d, d1, d2, d3 and d4 the data source contains. Any other column stays hidden
    ''' and out of the column chooser.
    ''' </summary>
    Private Sub GridObjetInitBand_0(ByVal GridBand As UltraWinGrid.UltraGridBand)

        Dim GridColumn As UltraWinGrid.UltraGridColumn

        'Masque de toute les colonnes
        For Each GridColumn In GridBand.Columns
            GridColumn.Hidden = True
            GridColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
        Next

        'Rajout d'une colonne virtuelle
        GridColumn = GridBand.Columns.Add("Dim_2")
        GridColumn.Hidden = False
        GridColumn.Header.Caption = "d2 Gaz"
        GridColumn.Width = 50
        GridColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True

        With GridBand
            ' The band caption is set but not displayed, because the band header is hidden.
            .HeaderVisible = False
            With .Header
                .Caption = "Liste des diamètres"
                .Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
                .Appearance.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
            End With
        End With

        ' "No Article" is looked up without a Contains check, so the bound table is expected to
        ' have that column.
        GridColumn = GridBand.Columns("No Article")
        With GridColumn
            .Hidden = False
            .Header.Caption = "No Article"
            .Width = 100
            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
        End With

        If m_DataSource.Columns.Contains("d") = True Then
            GridColumn = GridBand.Columns("d")
            With GridColumn
                .Hidden = False
                .Header.Caption = "d"
                .Width = 50
                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                ' The custom format rounds to one decimal and drops an empty fraction. For
                ' example, 12.46 shows as "12.5mm" and 8 shows as "8mm".
                .Format = "#.#mm"
            End With
        End If
        If m_DataSource.Columns.Contains("d1") = True Then
            GridColumn = GridBand.Columns("d1")
            With GridColumn
                .Hidden = False
                .Header.Caption = "d1"
                .Width = 50
                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                .Format = "#.#mm"
            End With
        End If

        If m_DataSource.Columns.Contains("d2") = True Then
            GridColumn = GridBand.Columns("d2")
            With GridColumn
                .Hidden = False
                .Header.Caption = "d2"
                .Width = 50
                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                .Format = "#.#mm"
            End With
        End If

        If m_DataSource.Columns.Contains("d3") = True Then
            GridColumn = GridBand.Columns("d3")
            With GridColumn
                .Hidden = False
                .Header.Caption = "d3"
                .Width = 50
                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                .Format = "#.#mm"
            End With
        End If

        If m_DataSource.Columns.Contains("d4") = True Then
            GridColumn = GridBand.Columns("d4")
            With GridColumn
                .Hidden = False
                .Header.Caption = "d4"
                .Width = 50
                .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True
                .ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.False
                .Format = "#.#mm"
            End With
        End If

        ' Users can filter and resize rows but cannot delete or add them.
        GridBand.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        GridBand.Override.AllowAddNew = UltraWinGrid.AllowAddNew.No
        GridBand.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.Default
        GridBand.Override.RowSizing = UltraWinGrid.RowSizing.AutoFree
        GridBand.Override.RowSizingAutoMaxLines = 5
        GridBand.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        GridBand.Override.RowSelectorStyle = Infragistics.Win.HeaderStyle.XPThemed
        GridBand.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree

        GridBand.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
        ' This second assignment replaces the ColumnChooserButton value set just above, so only
        ' SeparateElement takes effect.
        GridBand.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

        GridBand.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
        GridBand.Override.FilterOperandStyle = Infragistics.Win.UltraWinGrid.FilterOperandStyle.DropDownList
        ' Filters are applied on every key press in the filter row. A new filter starts with
        ' StartsWith, while Equals is the only operator offered in the drop-down.
        GridBand.Override.FilterEvaluationTrigger = Infragistics.Win.UltraWinGrid.FilterEvaluationTrigger.OnKeyPress
        GridBand.Override.FilterOperatorLocation = Infragistics.Win.UltraWinGrid.FilterOperatorLocation.WithOperand
        GridBand.Override.FilterOperatorDropDownItems = Infragistics.Win.UltraWinGrid.FilterOperatorDropDownItems.Equals
        GridBand.Override.FilterOperatorDefaultValue = Infragistics.Win.UltraWinGrid.FilterOperatorDefaultValue.StartsWith
        GridBand.Override.FilterRowPrompt = String.Empty
        GridBand.Override.FilterRowAppearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))

    End Sub

    ''' <summary>
    ''' Keeps the row count in the caption in step with the active filter.
    ''' </summary>
    Private Sub GridDiameter_AfterRowFilterChanged(sender As Object, e As AfterRowFilterChangedEventArgs) Handles GridDiameter.AfterRowFilterChanged

        Call SetTextGridObjet()

    End Sub

    Private Sub SetTextGridObjet()
        With GridDiameter
            ' When the filtered-in count equals the full row count, no filter is active. For
            ' example, with 40 rows and a filter leaving 7, the caption becomes "Liste des
            ' diamètres filtré (7)".
            If .Rows.FilteredInRowCount = .Rows.Count Then
                'Le nombre de lignes est complet (Pas de filtre)
                .Text = "Liste des diamètres" + " (" + .Rows.Count.ToString + ")"
            Else
                'Le nombre de lignes est filtré
                .Text = "Liste des diamètres filtré" + " (" + .Rows.FilteredInRowCount.ToString + ")"
            End If
        End With
    End Sub

    ''' <summary>
    ''' The default result is the number followed by "mm". The lookup only replaces it when the
    ''' table is loaded, has rows, and has a row whose "d" matches.
    ''' </summary>
    Private Function GetDimGaz(Diameter As Double) As String

        GetDimGaz = Diameter.ToString & "mm"

        'On recherche le diamètre Gaz correspondant
        If ((m_GazDataTable Is Nothing) = False) Then
            If (m_GazDataTable.Rows.Count > 0) Then
                Dim DiminutifGaz As DataRow()

                ' The filter compares "d" with the number's text as Double.ToString produces it
                ' under the current culture. A value written differently in the table, for example
                ' with another decimal separator, finds no row. When several rows match, the first
                ' one wins.
                DiminutifGaz = m_GazDataTable.Select("d='" + Diameter.ToString + "'")

                If (DiminutifGaz.Length > 0) Then
                    GetDimGaz = DiminutifGaz(0)("Diameter").ToString
                End If

            End If
        End If

    End Function

    ''' <summary>
    ''' Returns the first grid row whose leading diameter cells match m_ListDiameters, or Nothing
    ''' when the list is empty or no row matches. Cells are addressed by position, so the bound
    ''' table's column order decides which columns are compared.
    ''' </summary>
    Private Function GetCurrentDiameter() As Infragistics.Win.UltraWinGrid.UltraGridRow

        GetCurrentDiameter = Nothing

        Dim DiameterRows As Infragistics.Win.UltraWinGrid.UltraGridRow()
        Dim DiameterRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        DiameterRows = Nothing
        DiameterRow = Nothing

        If (m_ListDiameters.Count > 0) Then

            'Récupération du premier Diameter
            DiameterRows = (From Row As Infragistics.Win.UltraWinGrid.UltraGridRow In GridDiameter.Rows
                                   Where Row.Cells(1).Value.Equals(m_ListDiameters(0))).ToArray()

            ' Lists of 2 to 4 items refine the first pass by checking the further cells in order.
            ' A list of 1 repeats the same query over all rows. A list longer than 4 keeps the
            ' first-pass result, matched on the first diameter only. For example, {10, 20} keeps
            ' the rows where cell 1 = 10 and cell 2 = 20.
            Select Case m_ListDiameters.Count

                Case 1
                    DiameterRows = (From Row As Infragistics.Win.UltraWinGrid.UltraGridRow In GridDiameter.Rows
                                        Where Row.Cells(1).Value.Equals(m_ListDiameters(0))).ToArray()
                Case 2
                    DiameterRows = (From Row As Infragistics.Win.UltraWinGrid.UltraGridRow In DiameterRows
                                        Where Row.Cells(1).Value.Equals(m_ListDiameters(0)) _
                                        And Row.Cells(2).Value.Equals(m_ListDiameters(1))).ToArray()
                Case 3
                    DiameterRows = (From Row As Infragistics.Win.UltraWinGrid.UltraGridRow In DiameterRows
                                        Where Row.Cells(1).Value.Equals(m_ListDiameters(0)) _
                                        And Row.Cells(2).Value.Equals(m_ListDiameters(1)) _
                                        And Row.Cells(3).Value.Equals(m_ListDiameters(2))).ToArray()

                Case 4
                    DiameterRows = (From Row As Infragistics.Win.UltraWinGrid.UltraGridRow In DiameterRows
                                        Where Row.Cells(1).Value.Equals(m_ListDiameters(0)) _
                                        And Row.Cells(2).Value.Equals(m_ListDiameters(1)) _
                                        And Row.Cells(3).Value.Equals(m_ListDiameters(2)) _
                                        And Row.Cells(4).Value.Equals(m_ListDiameters(3))).ToArray()

            End Select

        End If

        ' When several rows match, the first one in grid order is chosen.
        If (DiameterRows Is Nothing) = False AndAlso (DiameterRows.Length > 0) Then
            DiameterRow = DiameterRows(0)
        End If

        'Recherche du diamètre correspondant
        GetCurrentDiameter = DiameterRow

    End Function


#Region "Properties..."

    ''' <summary>
    ''' Récupération de la source de données
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataSource() As DataTable
        Get
            ' Read at load time for binding and by the column checks in GridObjetInitBand_0 and
            ' GridDiameter_InitializeRow. It must be set before the form loads.
            Return m_DataSource
        End Get
        Set(ByVal value As DataTable)
            m_DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Version du diamètre 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VersionNumber As String
        Get
            Return m_VersionNumber
        End Get
        Set(ByVal value As String)
            ' Passed unchanged to the CsLookupDimGaz constructor in Form_Load together with the
            ' CSV file name, so it only matters if set before the form loads.
            m_VersionNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Liste des diamètres de la pièce
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ListDiameters As List(Of Double)
        Get
            Return m_ListDiameters
        End Get
        Set(ByVal value As List(Of Double))
            ' The order of the items matters: item n is compared with grid cell n + 1, and only
            ' the first four items are used.
            m_ListDiameters = value
        End Set
    End Property

#End Region

End Class
