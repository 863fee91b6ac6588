' Drives a dialog for browsing a grid of symbols, each symbol with an image, family, model,
' description and type, and for filtering the grid by family-name prefix. The constructor resolves
' XML file paths next to the running assembly and can preload the grid's data source. On load, the
' form restores its saved size and the registry choices, reads the per-category filter list from
' XML, and seeds a default "All" filter. Activating or selecting a row records its Id in UniqueId.
' OK writes the checkbox state and filter index back to the registry. Option Compare Text makes
' every string comparison below case-insensitive, including the "All" tests.
Option Compare Text

Imports Gravity.WIN.Grids.SHARED
Imports System.IO
Imports System.Reflection
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.DrawingUtils
Imports Infragistics.Win.UltraWinGrid

Public Class CFListFamilySymbol

    ''' <summary>
    ''' Each path is built in the constructor by joining the folder of the executing assembly with a
    ''' fixed file name, so the XML files are expected beside the DLL.
    ''' </summary>
    Dim m_DirAssembly As String
    Dim m_ListSymboleFile As String
    Dim m_ListFamiliesFile As String
    Dim m_XsdListFamiliesFile As String
    Dim m_DataListFamiliesFile As String

    ''' <summary>
    ''' CategoryName must be set after construction and before the form is shown, because Form_Load,
    ''' GetRegValues and InitDefaultData all key their registry values and filter rows on it.
    ''' </summary>
    Public Sub New(ByVal AddinVersion As String, ByVal ImportDataXml As Boolean)
        Me.InitializeComponent()
        m_AddinVersion = AddinVersion

        Call GridRessources.SetResourceFrench()
        m_DirAssembly = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        m_ListSymboleFile = Path.Combine(m_DirAssembly, "ListSymbole.xml")
        m_ListFamiliesFile = Path.Combine(m_DirAssembly, "ListFamilies.xml")
        m_XsdListFamiliesFile = Path.Combine(m_DirAssembly, "DataSetFamily.xsd")
        m_DataListFamiliesFile = Path.Combine(m_DirAssembly, "DatasFamily.xml")


        ' When ImportDataXml is False the grid source stays empty until callers fill it through
        ' AddSymbole.
        If ImportDataXml Then
            Call ImportData()
        End If

    End Sub
    Private Sub ImportData()
        UltraDataSource.LoadFromXml(m_ListSymboleFile)
    End Sub
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' An empty Size means the setting has never been saved, so the designer size is kept.
        If Not My.Settings.ListSymbole_Size.IsEmpty Then
            Me.Size = My.Settings.ListSymbole_Size
        End If

        Me.Text = Me.Text & " ( " & m_BuiltInCategoryName & " )"
        ' FilteredInRowCount is the number of rows that pass the current filter, for example
        ' "Liste des symboles (12)" when 12 rows are visible.
        Me.ListSymbol.Text = "Liste des symboles (" & Me.ListSymbol.Rows.FilteredInRowCount.ToString & ")"

        ' The order matters: the registry read supplies the saved filter index, the XML load fills
        ' DataSet, and InitDefaultData then guarantees a category row and an "All" filter exist.
        ' InitDefaultData may already have run inside LoadXmlDataFilter; this second call adds
        ' nothing, because both rows are found.
        Call GetRegValues()
        Call LoadXmlDataFilter()
        Call InitDefaultData()

        Dim Index As Integer = Me.BdsFilter.Find("CategoryName", m_CategoryName)
        Me.BdsFilter.Position = Index

        If CbFilter.Items.Count > 0 Then

            ' A stored index past the end falls back to the first entry; for example, a saved
            ' index of 5 with 3 items (last index 2) selects index 0.
            If m_LastSeletedIndexFilter > CbFilter.Items.Count - 1 Then
                Me.CbFilter.SelectedIndex = 0
            Else
                Me.CbFilter.SelectedIndex = m_LastSeletedIndexFilter

            End If

        Else
            Me.CbFilter.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Closing stores the size however the form is dismissed, including through Annuler, which
    ''' skips the registry save.
    ''' </summary>
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        My.Settings.ListSymbole_Size = Me.Size
        My.Settings.Save()


    End Sub
#Region " Properties "
    Public Property CategoryName() As String
        Get
            Return m_CategoryName
        End Get
        Set(ByVal Value As String)
            m_CategoryName = Value
        End Set
    End Property
    Dim m_CategoryName As String
    Public Property ElementId() As Integer
        Get
            Return m_ElementId
        End Get
        Set(ByVal Value As Integer)
            m_ElementId = Value
        End Set
    End Property
    Dim m_ElementId As Integer
    Public Property SymbolName() As String
        Get
            Return m_SymbolName
        End Get
        Set(ByVal Value As String)
            m_SymbolName = Value
        End Set
    End Property
    Dim m_SymbolName As String
    Public Property UniqueId() As String
        Get
            Return m_UniqueId
        End Get
        Set(ByVal Value As String)
            m_UniqueId = Value

        End Set
    End Property
    Dim m_UniqueId As String
    Public Property Image() As System.Drawing.Image
        Get
            Return m_Image
        End Get
        Set(ByVal Value As System.Drawing.Image)
            m_Image = Value
        End Set
    End Property
    Dim m_Image As System.Drawing.Image

    Public Property FamilyName() As String
        Get
            Return m_FamilyName
        End Get
        Set(ByVal Value As String)
            m_FamilyName = Value
        End Set
    End Property
    Dim m_FamilyName As String

    Public Property Model() As String
        Get
            Return m_Model
        End Get
        Set(ByVal Value As String)
            m_Model = Value
        End Set
    End Property
    Dim m_Model As String

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property
    Dim m_Description As String
    Public Property TypeName() As String
        Get
            Return m_TypeName
        End Get
        Set(ByVal Value As String)
            m_TypeName = Value
        End Set
    End Property
    Dim m_TypeName As String

    Public Property AddinVersion() As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal Value As String)
            m_AddinVersion = Value
        End Set
    End Property
    Dim m_AddinVersion As String

    ''' <summary>
    ''' GetRegValues overwrites this during Form_Load with the registry value, so a value set before
    ''' showing the form is replaced.
    ''' </summary>
    Public Property LastSeletedIndexFilter() As Integer
        Get
            Return m_LastSeletedIndexFilter
        End Get
        Set(ByVal Value As Integer)
            m_LastSeletedIndexFilter = Value
        End Set
    End Property
    Dim m_LastSeletedIndexFilter As Integer

    ''' <summary>
    ''' Only used to decorate the window caption in Form_Load.
    ''' </summary>
    Public Property BuiltInCategoryName() As String
        Get
            Return m_BuiltInCategoryName
        End Get
        Set(ByVal Value As String)
            m_BuiltInCategoryName = Value
        End Set
    End Property
    Dim m_BuiltInCategoryName As String
#End Region

    ''' <summary>
    ''' The last filter index is kept per category under a value named "LastSeleted" followed by the
    ''' category name, with 0 as the default when absent.
    ''' </summary>
    Private Sub GetRegValues()

        Me.CkFilter.Checked = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.CurrentUser, m_AddinVersion, "SYMBOLMANAGER", "CheckedFilter", False)
        ' Assigning Checked above may also raise CkFilter_CheckedChanged, which applies the same
        ' operand style, so both paths agree.
        If Me.CkFilter.Checked Then
            Me.ListSymbol.DisplayLayout.Override.FilterOperandStyle = FilterOperandStyle.Default

        Else
            Me.ListSymbol.DisplayLayout.Override.FilterOperandStyle = FilterOperandStyle.Disabled
        End If
        m_LastSeletedIndexFilter = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegDword(Gravity.WIN.Common.RegistreUtils.RegRootKey.CurrentUser, Me.AddinVersion, "SYMBOLMANAGER", "LastSeleted" & m_CategoryName, 0, False)

    End Sub
    ''' <summary>
    ''' Called only from BtnOk_Click, so cancelling leaves the previous registry values in place.
    ''' </summary>
    Private Sub SetRegValues()
        Gravity.WIN.Common.RegistreUtils.CsRegistre.SetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.CurrentUser, m_AddinVersion, "SYMBOLMANAGER", "CheckedFilter", Me.CkFilter.Checked, False)
        Gravity.WIN.Common.RegistreUtils.CsRegistre.SetRegDword(Gravity.WIN.Common.RegistreUtils.RegRootKey.CurrentUser, m_AddinVersion, "SYMBOLMANAGER", "LastSeleted" & m_CategoryName, Me.CbFilter.SelectedIndex, False)
    End Sub
    Private Sub CkFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CkFilter.CheckedChanged
        If Me.CkFilter.Checked Then
            Me.ListSymbol.DisplayLayout.Override.FilterOperandStyle = FilterOperandStyle.Default

        Else
            Me.ListSymbol.DisplayLayout.Override.FilterOperandStyle = FilterOperandStyle.Disabled
        End If
    End Sub
    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Call SetRegValues()
        Me.Close()
    End Sub
    Private Sub BtnAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAnnuler.Click
        Me.Close()
    End Sub
    Private Sub BtnAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAppliquer.Click
    End Sub

    Private Sub ListSymbol_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles ListSymbol.AfterSelectChange

        ' Only data rows are read; group-by or other non-data rows carry no Id.
        If Me.ListSymbol.Selected.Rows.Count > 0 AndAlso Me.ListSymbol.ActiveRow.IsDataRow Then

            ' When several rows are selected, only the first one's Id is kept.
            Dim ubrElement As Infragistics.Win.UltraWinDataSource.UltraDataRow = Me.ListSymbol.Selected.Rows(0).ListObject
            Me.m_UniqueId = ubrElement.Item("Id").ToString

        End If

    End Sub
    ''' <summary>
    ''' Row activation and selection both write m_UniqueId, so whichever event fires last decides
    ''' the value UniqueId returns.
    ''' </summary>
    Private Sub ListSymbol_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSymbol.AfterRowActivate

        If Me.ListSymbol.Rows.Count > 0 Then
            Dim ubrElement As Infragistics.Win.UltraWinGrid.UltraGridRow = Me.ListSymbol.ActiveRow
            If ubrElement.IsDataRow Then
                Dim drElement As Infragistics.Win.UltraWinDataSource.UltraDataRow = ubrElement.ListObject
                Me.m_UniqueId = drElement.Item("Id").ToString
            End If
        End If


    End Sub


#Region " Filter "
    ''' <summary>
    ''' Rebuilds the FamilyName column filter from the chosen combo value: the old conditions are
    ''' cleared, then a StartsWith condition is added for any value other than "All". RowFilterMode
    ''' AllRowsInBand applies the condition to every row of band 0.
    ''' </summary>
    Private Sub CbFilter_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbFilter.SelectionChanged

        Dim SelectedFilter As String = String.Empty

        If Me.CbFilter.Items.Count > 0 Then

            SelectedFilter = Me.CbFilter.Value.ToString

            With Me.ListSymbol.DisplayLayout.Bands(0)

                .Override.RowFilterMode = RowFilterMode.AllRowsInBand
                .ColumnFilters("FamilyName").FilterConditions.Clear()
                ' The condition is added only when IsFilterClear reports every row visible, so a
                ' user filter on the grid is not combined with the combo filter.
                If SelectedFilter <> "All" And Me.IsFilterClear Then
                    .ColumnFilters("FamilyName").FilterConditions.Add(FilterComparisionOperator.StartsWith, SelectedFilter)

                End If

            End With
            Me.ListSymbol.Text = "Liste des symboles (" & Me.ListSymbol.Rows.FilteredInRowCount.ToString & ")"
        End If
    End Sub
    Private Sub ListSymbol_AfterRowFilterChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterRowFilterChangedEventArgs) Handles ListSymbol.AfterRowFilterChanged

        Me.ListSymbol.Text = "Liste des symboles (" & Me.ListSymbol.Rows.FilteredInRowCount.ToString & ")"

        ' Once the user clears all grid filters, the combo goes back to index 0, the "All" entry
        ' placed first by SetListeFilter.
        If IsFilterClear() Then
            Me.CbFilter.SelectedIndex = 0
        End If

    End Sub
    Private Function IsFilterClear() As Boolean
        ' True when the filter hides nothing, for example 40 of 40 rows; with no rows, 0 equals 0
        ' and this is also True.
        Return (Me.ListSymbol.Rows.FilteredInRowCount = Me.ListSymbol.Rows.Count)
    End Function
    ''' <summary>
    ''' Builds an empty DataTable whose columns copy the key and type of each grid data source
    ''' column, wraps it in ds, and takes rows from Select on the still-empty table, so rows starts
    ''' as an empty array.
    ''' </summary>
    Private Sub InitDatas()
        Dim ListSymboles As New DataTable("ListSymboles")
        For Each column As Infragistics.Win.UltraWinDataSource.UltraDataColumn In UltraDataSource.Band.Columns
            Dim DataCol As New DataColumn(column.Key)
            DataCol.DataType = column.DataType
            ListSymboles.Columns.Add(DataCol)
        Next
        ds = New System.Data.DataSet("DsDatas")
        ds.Tables.Add(ListSymboles)
        rows = ListSymboles.Select()
    End Sub

    Dim ds As System.Data.DataSet
    Dim rows As DataRow()
    ''' <summary>
    ''' Appends one grid row from the current property values, so callers set UniqueId, Image,
    ''' FamilyName, Model, Description and TypeName before each call.
    ''' </summary>
    Public Sub AddSymbole()
        Dim ur As Infragistics.Win.UltraWinDataSource.UltraDataRow = UltraDataSource.Rows.Add()
        ur("Id") = Me.m_UniqueId
        ur("Image") = Me.m_Image
        ur("FamilyName") = m_FamilyName
        ur("Model") = m_Model
        ur("Description") = m_Description
        ur("TypeName") = m_TypeName
    End Sub
    ''' <summary>
    ''' Writes one row to TblFamily and a matching row to TblSymbol, both keyed by ElementId and
    ''' UniqueId, from the current property values.
    ''' </summary>
    Public Sub AddFamilies()
        Try

            Dim drTblFamily As DataRow = TblFamily.NewRow
            drTblFamily("ElementId") = m_ElementId
            drTblFamily("UniqueId") = m_UniqueId
            ' The image is stored as a BMP byte array rather than as an Image object.
            drTblFamily("Image") = Gravity.WIN.Common.DrawingUtils.ImageUtils.ImageToByteArray(Me.m_Image, System.Drawing.Imaging.ImageFormat.Bmp)
            drTblFamily("FamilyName") = m_FamilyName
            drTblFamily("Model") = m_Model
            drTblFamily("Description") = m_Description
            TblFamily.Rows.Add(drTblFamily)

            Dim drTblSymbol As DataRow = TblSymbol.NewRow
            drTblSymbol("ElementId") = m_ElementId
            drTblSymbol("UniqueId") = m_UniqueId
            drTblSymbol("SymbolName") = m_SymbolName
            TblSymbol.Rows.Add(drTblSymbol)

        Catch ex As Exception

        End Try


    End Sub

    Private Sub LoadXmlDataFilter()
        Dim Founded As Boolean
        ' GetInFoldersFiles reports through Founded whether the filter file was located; without
        ' it, only the defaults are created.
        Dim FileFilter As String = Gravity.WIN.Common.FilesFolders.FileFolderAppUtils.GetInFoldersFiles(m_AddinVersion, "DatafilterSymboleManager.xml", Founded)

        If Founded Then
            Try
                Me.DataSet.ReadXml(FileFilter)
            Catch ex As Exception
                MessageBox.Show("Une Erreur c'est produite lors de la lecture de la liste des filtres!." & vbCrLf & vbCrLf & _
                                ex.Message & vbCrLf & vbCrLf & _
                                "Des valeurs par défaut seront affiché.", _
                                "Liste des filtres", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                ' The partly read data is cleared before the defaults are seeded, so a bad file
                ' leaves only the category row and its "All" filter.
                Me.DataSet.Clear()
                Call InitDefaultData()
            End Try
            
        Else
            Call InitDefaultData()
        End If

    End Sub
    ''' <summary>
    ''' Writes the same filter XML to two places, the common application-data folder and the
    ''' per-user one, each under a DATAS subfolder it creates if missing.
    ''' </summary>
    Private Sub SaveXmlData()

        Dim FileName As String = Path.Combine(Gravity.WIN.Common.FilesFolders.FileFolderAppUtils.GetCommonApplicationDataPath(m_AddinVersion), "DATAS", "DatafilterSymboleManager.xml")
        If Not Directory.Exists(Path.GetDirectoryName(FileName)) Then Directory.CreateDirectory(Path.GetDirectoryName(FileName))

        Dim FileName2 As String = Path.Combine(Gravity.WIN.Common.FilesFolders.FileFolderAppUtils.GetApplicationDataPath(m_AddinVersion), "DATAS", "DatafilterSymboleManager.xml")
        If Not Directory.Exists(Path.GetDirectoryName(FileName2)) Then Directory.CreateDirectory(Path.GetDirectoryName(FileName2))

        ' Both writes share one Try, so a failure on the common file skips the per-user file too.
        Try
            Me.DataSet.WriteXml(FileName)
            Me.DataSet.WriteXml(FileName2)
        Catch ex As Exception

            MessageBox.Show("Une Erreur c'est produite lors de la sauvegarde de la liste des filtres!." & vbCrLf & vbCrLf & _
                            ex.Message, _
                            "Liste des filtres", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps two rules for the current category: TableCategory has a row for it, and TableFilter
    ''' has its ("CategoryName", "All") row. The file is rewritten only if something was added.
    ''' Rows.Contains needs a primary key on each table, single-column on TableCategory and
    ''' two-column on TableFilter here.
    ''' </summary>
    Private Sub InitDefaultData()
        Dim AddFilter As Boolean
        Dim ToSave As Boolean = False

        If Me.DataSet.Tables("TableCategory").Rows.Count = 0 Then
            Dim NewRow As DataRow = Me.DataSet.Tables("TableCategory").NewRow
            NewRow("CategoryName") = m_CategoryName
            Me.DataSet.Tables("TableCategory").Rows.Add(NewRow)
            ToSave = True
        ElseIf Not Me.DataSet.Tables("TableCategory").Rows.Contains(m_CategoryName) Then
            Dim NewRow As DataRow = Me.DataSet.Tables("TableCategory").NewRow
            NewRow("CategoryName") = m_CategoryName
            Me.DataSet.Tables("TableCategory").Rows.Add(NewRow)
            ToSave = True
        End If

        ' With an empty TableFilter, Contains is skipped and the "All" row is always added.
        If Me.DataSet.Tables("TableFilter").Rows.Count > 0 Then
            AddFilter = Not Me.DataSet.Tables("TableFilter").Rows.Contains(New Object() {m_CategoryName, "All"})
        Else
            AddFilter = True
        End If

        If AddFilter Then
            Dim NewRowFilter As DataRow = Me.DataSet.Tables("TableFilter").NewRow
            NewRowFilter("CategoryName") = m_CategoryName
            NewRowFilter("Filter") = "All"
            NewRowFilter("Description") = "(Tous)"
            Me.DataSet.Tables("TableFilter").Rows.Add(NewRowFilter)
            ToSave = True
        End If

        If ToSave Then
            Call SaveXmlData()
        End If
        
    End Sub
    ''' <summary>
    ''' Only the button keyed "EditListFilter" opens the editor; other editor buttons are ignored.
    ''' </summary>
    Private Sub CbFilter_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles CbFilter.EditorButtonClick
        If e.Button.Key = "EditListFilter" Then
            Dim FormFilter As New CFListFamilySymbolFilter(m_AddinVersion, m_CategoryName)

            FormFilter.CategoryName = m_CategoryName
            ' The editor is given the form's own DataSet object, and on OK its DatasetFilters are
            ' merged back through MergeData. Cancel does nothing further here.
            FormFilter.DatasetFilters = Me.DataSet
            FormFilter.ShowDialog()
            Select Case FormFilter.DialogResult
                Case Windows.Forms.DialogResult.OK
                    Me.MergeData(FormFilter.DatasetFilters)
                Case Windows.Forms.DialogResult.Cancel

            End Select
            FormFilter.Dispose()
            FormFilter = Nothing
        End If
        
    End Sub
    ''' <summary>
    ''' Fills the combo with a fixed "All"/"(Tous)" entry first, then one entry per row, skipping
    ''' stored "All" rows so the entry is not repeated; values are the Filter strings and labels the
    ''' Description texts.
    ''' </summary>
    Private Sub SetListeFilter(ByVal DataFilter As DataRowCollection)
        If DataFilter.Count > 0 Then
            Me.CbFilter.Items.Clear()
            Me.CbFilter.Items.Add("All", "(Tous)")

            For Each DRFilter As DataRow In DataFilter
                If DRFilter.Item("Filter").ToString <> "All" Then
                    Me.CbFilter.Items.Add(DRFilter.Item("Filter"), DRFilter.Item("Description").ToString)
                End If

            Next
        End If
        Me.CbFilter.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Merge folds the edited rows into DataSet, and AcceptChanges marks every row unchanged. The
    ''' result stays in memory; only SaveXmlData writes filters to disk.
    ''' </summary>
    Public Sub MergeData(ByVal DatasetFilters As System.Data.DataSet)
        DataSet.Merge(DatasetFilters)
        DataSet.AcceptChanges()

    End Sub
#End Region

  
End Class
