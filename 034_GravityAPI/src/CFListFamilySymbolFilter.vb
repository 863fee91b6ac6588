Option Compare Text

Public Class CFListFamilySymbolFilter
    Private m_FormLoaded As Boolean
    Private m_FormLoadError As Boolean
    Private m_CellContext As Infragistics.Win.UltraWinGrid.UltraGridCell
    Private m_RowContext As Infragistics.Win.UltraWinGrid.UltraGridRow
    Private m_ColumnContext As Infragistics.Win.UltraWinGrid.UltraGridColumn
    Private m_BandContext As Infragistics.Win.UltraWinGrid.UltraGridBand
    Private m_ColumnHeaderContext As Infragistics.Win.UltraWinGrid.ColumnHeader
    Private m_CategoryName As String
    Private m_AddinVersion As String
    Private m_DataLoaded As Boolean
    Private m_DataUpdated As Boolean
    Private m_DataChanged As Boolean
    ''' <summary>
    ''' Constructeur
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal AddinVersion As String, ByVal CategoryName As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        m_AddinVersion = AddinVersion
        m_CategoryName = CategoryName
        ' The CategoryName column is hidden and not editable, so rows added through the template
        ' row get their category only from this default. It is part of the TableFilter key and
        ' cannot be null.
        Me.Grid.DisplayLayout.Bands(0).Columns("CategoryName").DefaultCellValue = m_CategoryName

    End Sub
    ''' <summary>
    ''' Lors de la fermeture du formulaire
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' With CloseReason None only an OK result prompts. For a user close, None or OK prompts
        ' and Cancel skips. After BtnOk, a successful SaveXmlData has already cleared DataChanged, so
        ' DataModified shows nothing.
        Select Case e.CloseReason
            Case CloseReason.None
                Select Case Me.DialogResult
                    Case DialogResult.None, DialogResult.Cancel, DialogResult.Abort, DialogResult.Retry
                        'Ne rien faire
                    Case DialogResult.OK
                        DataModified()
                End Select

            Case CloseReason.UserClosing '(ALT+F4/Fermer)
                Select Case Me.DialogResult
                    Case DialogResult.None, DialogResult.OK
                        DataModified()
                End Select

        End Select
    End Sub
    ''' <summary>
    ''' Chargement du formulaire
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' m_FormLoaded becomes True only at the end of Form_Shown, so this setup repeats on each
        ' load until a show completes without error.
        If m_FormLoaded = False Then
            Me.Text = "Liste des filtres"
            Win.Grids.[Shared].GridRessources.SetResourceFrench()
        End If
    End Sub
    ''' <summary>
    ''' Lors de l'affichage du formulaire
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' BdsFilter is the parent list, and the grid shows the TableFilter rows related
            ' through CategoryToFilter to its current row. Moving the position chooses which
            ' category's filters appear.
            Dim Index As Integer = BdsFilter.Find("CategoryName", m_CategoryName)
            If Index < 0 Then
                Dim Row As DataRow = DataSet.Tables("TableCategory").NewRow
                Row.Item("CategoryName") = m_CategoryName
                DataSet.Tables("TableCategory").Rows.Add(Row)
                Index = BdsFilter.Find("CategoryName", m_CategoryName)
            End If
            BdsFilter.Position = Index
            ' Clearing the flag here also disables Apply until a change is flagged.
            DataChanged = False
            m_FormLoaded = True
        Catch ex As Exception
            MessageBox.Show("Une Erreur c'est produite lors de l'ouverture de la liste des filtres!.", "Liste des filtres", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Property CategoryName() As String
        Get
            Return m_CategoryName
        End Get
        Set(ByVal value As String)
            ' Changes only the field. Form_Shown uses the new value, but the new-row default set
            ' in the constructor keeps the old one.
            m_CategoryName = value
        End Set
    End Property
    Public Property DatasetFilters() As DataSet
        Get
            Return Me.DataSet
        End Get
        Set(ByVal value As DataSet)
            ' The setter merges instead of replacing. Incoming rows whose primary key already
            ' exists (CategoryName, or CategoryName plus Filter) overwrite the existing values,
            ' and others are added. The getter returns the form's own DataSet, not a copy.
            MergeData(value)
        End Set
    End Property

#Region "Boutons"
    Private Sub BtnEvents(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnAppliquer.Click, BtnOk.Click, BtnAnnuler.Click
        Dim Btn As Infragistics.Win.Misc.UltraButton = sender
        ' Dispatch is by the control's Name, compared without case under Option Compare Text.
        ' Renaming a button in the designer removes its action here.
        Select Case Btn.Name
            ' Nothing is written, and the Cancel result set in the designer keeps Form_Closing
            ' from prompting.
            Case "BtnAnnuler"
                Me.Close()
            ' BtnOk also carries DialogResult OK. A successful save before Close leaves DataChanged False, so
            ' the closing prompt does not appear a second time.
            Case "BtnOk"
                SaveXmlData()
                Me.Close()
            Case "BtnAppliquer"
                ' BtnAppliquer has no DialogResult, so the form stays open after saving.
                SaveXmlData()
        End Select
    End Sub
    ''' <summary>
    ''' La Data a t'elle été modifié ?
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DataModified()
        If DataChanged Then
            ' Answering No does not stop the close. Unsaved edits are left out of the files but
            ' stay in the DataSet returned by DatasetFilters.
            If MessageBox.Show("Des Modifications ont été apportées a la liste des filtres !." & vbCrLf & "Voulez-vous les sauvegardées ?.", "Sauvagarde", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                SaveXmlData()
                DataChanged = False
            End If
        End If
    End Sub
#End Region

#Region "DATASET"
    Public Property DataChanged() As Boolean
        Get
            Return m_DataChanged
        End Get
        Set(ByVal value As Boolean)
            m_DataChanged = value
            ' The Apply button is enabled exactly when DataChanged is True. The comparison avoids
            ' setting Enabled to the value it already has.
            If Me.BtnAppliquer.Enabled <> m_DataChanged Then Me.BtnAppliquer.Enabled = m_DataChanged
        End Set
    End Property
    Private Sub BindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.BindingCompleteEventArgs)
        If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso (e.BindingCompleteState = BindingCompleteState.Success And e.Binding.Control.BindingContext.IsReadOnly = False) Then DataChanged = True
        If e.BindingCompleteState <> BindingCompleteState.Success Then MessageBox.Show("PartNumberBinding: " + e.ErrorText)
    End Sub
    Private Sub Bds_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        Dim Bds As BindingSource = sender
        Select Case e.ListChangedType
            Case ComponentModel.ListChangedType.ItemAdded, ComponentModel.ListChangedType.ItemChanged, ComponentModel.ListChangedType.ItemDeleted, ComponentModel.ListChangedType.ItemMoved
                DataChanged = True
        End Select
        Me.Grid.Text = "Liste des Filtres (" & Me.Grid.Rows.Count.ToString & ")"
    End Sub
#End Region

#Region "GRILLE"
    Private Sub Grid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid.InitializeLayout

        'Style de la bande(datatable)
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

        'Entete des colonnes
        Band.HeaderVisible = False
        Band.Header.Caption = "Liste des filtres"
        Band.Header.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 128, 255)
        Band.Header.Appearance.BackColor2 = System.Drawing.Color.FromArgb(255, 192, 255)

        'Style de la Colonne
        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Column = Band.Columns("CategoryName")
        With Column
            .Hidden = True
            .Header.Caption = "Catégorie"
            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        End With

        Column = Band.Columns("Filter")
        With Column
            .Hidden = False
            .Header.Caption = "Filtre"
            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            .CellMultiLine = Infragistics.Win.DefaultableBoolean.[False]
            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            ' With AutoFitStyle ResizeAllColumns the widths are scaled to fill the grid, so 100
            ' and 175 act as a ratio rather than fixed pixels.
            .Width = 100 'Largeur fixe en pixel
            ' Empty is refused here and also by AllowDBNull on the DataColumn. Key comparison
            ' follows DataTable.CaseSensitive, False by default, so "All" and "all" clash.
            .Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
            ' A rejected value is put back and focus stays in the cell.
            .InvalidValueBehavior = Infragistics.Win.UltraWinGrid.InvalidValueBehavior.RevertValueAndRetainFocus
            .SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.None
        End With

        Column = Band.Columns("Description")
        With Column
            .Hidden = False
            .Header.Caption = "Description"
            .CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
            .CellMultiLine = Infragistics.Win.DefaultableBoolean.[False]
            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
            .Width = 175 'Largeur fixe en pixel
            .Nullable = Infragistics.Win.UltraWinGrid.Nullable.Disallow
            ' Rows are shown sorted by Description, not by Filter.
            .SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        End With

        e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        With Band.Override

            .AllowDelete = Infragistics.Win.DefaultableBoolean.True
            .AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.TemplateOnTop
            .AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

            .RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree
            .RowSizingAutoMaxLines = 5

            .RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .RowSelectorStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
            .RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree
            .RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.SeparateElement

            .TemplateAddRowSpacingAfter = 2
            .TemplateAddRowSpacingBefore = 2

            .SpecialRowSeparator = Infragistics.Win.UltraWinGrid.SpecialRowSeparator.TemplateAddRow
            .SpecialRowSeparatorAppearance.BackColor = Color.Maroon
            .HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        End With
    End Sub
    Private Sub Grid_BeforeCellUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) Handles Grid.BeforeCellUpdate

    End Sub
    Private Sub Grid_BeforeRowsDeleted(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeRowsDeletedEventArgs) Handles Grid.BeforeRowsDeleted
        Dim result As DialogResult

        ' Hide the grid's own prompt and ask for confirmation in our own MessageBox
        e.DisplayPromptMsg = False

        ' The default button is No, so Enter cancels. For example, one selected row gives
        ' "supprimer 1 Valeur(s) ?.".
        result = MessageBox.Show("Voulez-vous vraiment supprimer " & e.Rows.Length.ToString & " Valeur(s) ?.", "Supprimer", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If result = Windows.Forms.DialogResult.No Then
            ' Indicate to the grid that we want to cancel the deletion
            e.Cancel = True
        End If

    End Sub

    Private Sub Grid_Error(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ErrorEventArgs) Handles Grid.Error
        ' Cancel the Grid's normal Error message dialog so that we can use our own dialog
        Select Case e.ErrorType
            ' Data errors include a duplicate Filter within one category, because (CategoryName,
            ' Filter) is TableFilter's primary key. The grid's dialog is replaced by this message.
            Case Infragistics.Win.UltraWinGrid.ErrorType.Data
                ' NOTE: Certain options (such as the CancelUpdate method) will not be available until 
                ' the ErrorEventArgs.ErrorInfo Property's Cancel flag is set to true as well.
                e.Cancel = True

                ' Display the Error message in a MessageBox
                MessageBox.Show("Entrez une valeur Valide !." & vbCrLf & vbCrLf & "Détail : " & e.ErrorText, "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Infragistics.Win.UltraWinGrid.ErrorType.MaskInput
                ' NOTE: Setting the Beep property to false or canceling the operation all together will suppress the sound
                e.MaskErrorInfo.CancelBeep = True


            ' Print, MultiCellOperation and Summary leave Cancel False, so the grid shows its own
            ' dialog for them. Every other type is cancelled without a message.
            Case Infragistics.Win.UltraWinGrid.ErrorType.Print
            Case Infragistics.Win.UltraWinGrid.ErrorType.MultiCellOperation
            Case Infragistics.Win.UltraWinGrid.ErrorType.Summary
            Case Else
                e.Cancel = True
        End Select
    End Sub
    Private Sub Grid_Error_Original(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ErrorEventArgs)

        Dim ex As Exception
        Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Cancel the Grid's normal Error message dialog so that we can use our own dialog
        If e.ErrorType = Infragistics.Win.UltraWinGrid.ErrorType.Data Then
            ex = e.DataErrorInfo.Exception

            cell = e.DataErrorInfo.Cell

            row = e.DataErrorInfo.Row

            System.Console.Write("DataError: Source of the error is ")

            Dim InvalidValue As Object
            Select Case e.DataErrorInfo.Source
                Case Infragistics.Win.UltraWinGrid.DataErrorSource.CellUpdate
                    InvalidValue = e.DataErrorInfo.InvalidValue
                Case Infragistics.Win.UltraWinGrid.DataErrorSource.RowAdd
                Case Infragistics.Win.UltraWinGrid.DataErrorSource.RowDelete
                Case Infragistics.Win.UltraWinGrid.DataErrorSource.RowUpdate
                Case Infragistics.Win.UltraWinGrid.DataErrorSource.Unspecified
            End Select

            ' NOTE: Certain options (such as the CancelUpdate method) will not be available until 
            ' the ErrorEventArgs.ErrorInfo Property's Cancel flag is set to true as well.
            e.Cancel = True

            ' Display the Error message in a MessageBox
            MessageBox.Show(Me, "Entrez une valeur Valide !." & vbCrLf & vbCrLf & "Détail : " & e.ErrorText, "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        ElseIf e.ErrorType = Infragistics.Win.UltraWinGrid.ErrorType.MaskInput Then

            ' NOTE: Setting the Beep property to false or canceling the operation all together will suppress the sound
            e.MaskErrorInfo.CancelBeep = True
        Else
            ' Ignore internal errors
            e.Cancel = True
        End If
    End Sub

    Private Sub Grid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseDown
        Dim grid As Infragistics.Win.UltraWinGrid.UltraGrid
        Dim uiElement As Infragistics.Win.UIElement
        Dim point As System.Drawing.Point

        grid = CType(sender, Infragistics.Win.UltraWinGrid.UltraGrid)

        If e.Button = MouseButtons.Right Then
            ' Context fields are cleared first, so a right-click on empty grid area leaves
            ' m_RowContext Nothing and ContextMenuStrip_Opening cancels the menu.
            NullifyAllContextObjects()
            point = New System.Drawing.Point(e.X, e.Y)

            ' Obtain the Infragistics UI element from the current point
            uiElement = grid.DisplayLayout.UIElement.ElementFromPoint(point)

            ' if an element was found, try and extract the relevant
            ' context object
            If Not uiElement Is Nothing Then
                ' This will set the RowContext of the current object
                ' if a row was found that was under the current cursor position.
                Dim rowContext As Infragistics.Win.UltraWinGrid.UltraGridRow = CType(uiElement.GetContext(GetType(Infragistics.Win.UltraWinGrid.UltraGridRow)), Infragistics.Win.UltraWinGrid.UltraGridRow)
                If Not rowContext Is Nothing Then
                    Me.m_RowContext = rowContext
                End If
            End If
        End If
    End Sub
    Private Sub NullifyAllContextObjects()
        ' Note: this routine is called to take care of the
        ' case where the user might display the ContextMenu,
        ' cancel it, and then right-click somewhere else
        ' on the grid. In that case, if our current context object
        ' references wouldn't be correctly reset to null because
        ' no new object was found at that grid location
        Me.m_BandContext = Nothing
        Me.m_CellContext = Nothing
        Me.m_ColumnContext = Nothing
        Me.m_ColumnHeaderContext = Nothing
        Me.m_RowContext = Nothing
    End Sub

    Private Sub ContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridCtxMenuStrip.Opening
        Dim ctxMnuStrip As ContextMenuStrip = CType(sender, System.Windows.Forms.ContextMenuStrip)
        If TypeOf ctxMnuStrip.SourceControl Is Infragistics.Win.UltraWinGrid.UltraGrid Then
            Dim uiGrid As Infragistics.Win.UltraWinGrid.UltraGrid = CType(ctxMnuStrip.SourceControl, Infragistics.Win.UltraWinGrid.UltraGrid)
            ' Cancel the menu when the right-click hit no row or nothing is selected. Or evaluates
            ' every operand, and none of them dereferences m_RowContext.
            If Me.m_RowContext Is Nothing Or uiGrid.Rows.Count = 0 Or uiGrid.Selected.Rows.Count = 0 Then
                'No row selected, don't allow grid context menu
                e.Cancel = True
            Else
                ' The template add row and a row still being added are never offered for deletion.
                If Me.m_RowContext.IsTemplateAddRow Or Me.m_RowContext.IsAddRow Then
                    e.Cancel = True
                Else
                    Dim selRows As Infragistics.Win.UltraWinGrid.SelectedRowsCollection = uiGrid.Selected.Rows
                    Call InitCtxGrid(ctxMnuStrip, selRows)
                End If
            End If
        Else
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    Private Sub InitCtxGrid(ByVal CtxMenu As ContextMenuStrip, ByVal CollRowSel As Infragistics.Win.UltraWinGrid.SelectedRowsCollection)
        ' The designer names GridCtxMenuStrip "ContextMenuStrip", so this test matches that Name,
        ' not the field name. Under Option Compare Text the match ignores case.
        If CtxMenu.Name = "ContextMenuStrip" Then
            Dim ItmDel As ToolStripItem = CtxMenu.Items("CtxDel")
            ItmDel.Text = "Supprimer"
            ItmDel.Visible = True
            ItmDel.Enabled = True
        End If
    End Sub
    Private Sub InitCtxGridCalibre(ByVal CtxMenu As ContextMenuStrip, ByVal CollRowSel As Infragistics.Win.UltraWinGrid.SelectedRowsCollection)
        If CtxMenu.Name = "ContextMenuStrip" Then
            Dim ItmDel As ToolStripItem = CtxMenu.Items("CtxDel")
            ItmDel.Text = "Supprimer"
            ItmDel.Visible = True
            ItmDel.Enabled = True
        End If
    End Sub

    Private Sub ContextMenuStrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtxDel.Click
        Dim ctxMenuItem As ToolStripMenuItem = sender
        ' Opening cancels the menu unless its source is an UltraGrid, so this cast holds whenever
        ' the item can be clicked.
        Dim uiGrid As Infragistics.Win.UltraWinGrid.UltraGrid = CType(ctxMenuItem.Owner, ContextMenuStrip).SourceControl
        If ctxMenuItem.Name = "CtxDel" Then
            If uiGrid.Rows.Count > 0 AndAlso uiGrid.Selected.Rows.Count > 0 Then
                ' DeleteSelectedRows acts on the grid's selection, not on the right-clicked row in
                ' m_RowContext. That field only decides whether the menu opens. With single row
                ' selection this is at most one row, and Grid_BeforeRowsDeleted still asks for
                ' confirmation.
                uiGrid.DeleteSelectedRows()
            End If
        End If
    End Sub

#End Region

#Region "XML"
    ''' <summary>
    ''' Charge les data du fichier XML 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadXmlData()
        Dim PathXmlDataFile As String
        Dim Exist As Boolean
        PathXmlDataFile = WIN.Common.FilesFolders.FileFolderAppUtils.GetInFoldersFiles(m_AddinVersion, "DatafilterSymboleManager.xml", Exist)
        If Exist Then
            Try
                DataSet.ReadXml(PathXmlDataFile)
            Catch ex As Exception
                MessageBox.Show("Une Erreur c'est produite lors de la lecture de la liste des filtres!." & vbCrLf & vbCrLf & ex.Message & vbCrLf & vbCrLf & "Des valeurs par défaut seront affiché.", "Liste des filtres", MessageBoxButtons.OK, MessageBoxIcon.Error)
                InitDefaultData()
            End Try
        Else
            InitDefaultData()
        End If
    End Sub
    ''' <summary>
    ''' Sauvegarde le DataSet
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveXmlData()
        Dim PathXmlDataFile As String
        Dim Folder As String
        Grid.Refresh()
        ' UpdateData and EndEdit push the edit still open in the active cell or add row into the
        ' DataTable. Without them the value being typed is not written to the files.
        Grid.UpdateData()
        BdsCategoryToFilter.EndEdit() 'Valide les modifications en synchronisation avec le control
        Folder = WIN.Common.FilesFolders.FileFolderAppUtils.GetCommonApplicationDataPath(m_AddinVersion)
        ' The shared copy is written before the per-user one, in the same Try, so if the first
        ' write throws the second is skipped. Both files receive the whole DataSet, every
        ' category, not only m_CategoryName.
        PathXmlDataFile = System.IO.Path.Combine(Folder, "DATAS", "DatafilterSymboleManager.xml")
        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(PathXmlDataFile)) Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(PathXmlDataFile))
        End If
        Folder = WIN.Common.FilesFolders.FileFolderAppUtils.GetApplicationDataPath(m_AddinVersion)
        Dim PathXmlDataFileDoctorData As String = System.IO.Path.Combine(Folder, "DATAS", "DatafilterSymboleManager.xml")
        If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(PathXmlDataFileDoctorData)) Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(PathXmlDataFileDoctorData))
        End If
        Try
            DataSet.WriteXml(PathXmlDataFile)
            DataSet.WriteXml(PathXmlDataFileDoctorData)
            DataChanged = False
        Catch ex As Exception
            MessageBox.Show("Une Erreur c'est produite lors de la sauvegarde de la liste des filtres!." & vbCrLf & vbCrLf & ex.Message, "Liste des filtres", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Importe les data venant du dataset extérieur
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MergeData(ByVal DatasetFilters As DataSet)
        DataSet.Merge(DatasetFilters)
        ' AcceptChanges marks the merged rows unchanged so the import becomes the baseline, and
        ' the flag is cleared to match.
        DataSet.AcceptChanges()
        DataChanged = False
    End Sub
    ''' <summary>
    ''' Init les Valeurs par défauts
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitDefaultData()
        Dim Add As Boolean
        'Test du CategoryName avec ajout des résultats dans le dataset
        If DataSet.Tables("TableCategory").Rows.Count = 0 Then
            Dim Row As DataRow = DataSet.Tables("TableCategory").NewRow
            Row.Item("CategoryName") = m_CategoryName
            DataSet.Tables("TableCategory").Rows.Add(Row)
        End If


        'Test de la table des filtres avec sa valeur par défaut.
        If DataSet.Tables("TableFilter").Rows.Count > 0 Then
            Add = Not DataSet.Tables("TableFilter").Rows.Contains(New Object() {m_CategoryName, "All"})
        Else
            Add = True
        End If
        If Add Then
            Dim Row As DataRow = DataSet.Tables("TableFilter").NewRow
            Row.Item("CategoryName") = m_CategoryName
            Row.Item("Filter") = "All"
            Row.Item("Description") = "(Tous)"
            DataSet.Tables("TableFilter").Rows.Add(Row)
        End If
    End Sub
    Private Sub DataTableCategory_TableNewRow(ByVal sender As System.Object, ByVal e As System.Data.DataTableNewRowEventArgs)

    End Sub
#End Region

End Class
