' Reads the Revit family size table named by an element's Table_Dim parameter and turns it into
' DataTables and display lists of the element's diameters. Construction runs the whole chain once.
' The gas table is loaded from CsLookupDimGaz and the table name is resolved. The full table and a
' diameter-only table are then built, and all-null rows are removed. From each row a millimetre
' label, a gas label and a FittingsDiameters entry are derived, and finally the instance's own
' diameter is matched against the millimetre labels. Results are exposed through properties and
' are not rebuilt when Doc, FamilyInstance or AddEmptyRow are set later.
Option Compare Text
Imports System.Collections.ObjectModel
Imports Autodesk.Revit.DB
Imports Gravity.WIN.Common

''' <summary>
''' Classe CsLookupTableDim qui permet de consulter les tables de dimesions
''' </summary>
Public Class CsLookupTableDim
	Private m_Doc As Document
	Private m_FamilyInstance As FamilyInstance
	Private m_TableDimName As String
	Private m_FamilySizeTable As FamilySizeTable
	Private m_ExistTableDim As Boolean
	Private m_TableDim As DataTable
	Private m_TableDimCount As Integer
	''' <summary>
	''' Decides whether a zero placeholder row and a "-Aucun-" entry head the diameter table, both
	''' lists and the collection; the builders read it during construction.
	''' </summary>
	Private m_AddEmptyRow As Boolean
	' ***************************************************************************************************************
	Private m_TableDiameters As DataTable
	''' <summary>
	''' Set first inside SetToDataTableDiameters, then reset after ControlDbNullInData has removed
	''' all-null rows, so it counts only the rows kept.
	''' </summary>
	Private m_TableDiametersCount As Integer
	Private m_ListDiameters As List(Of String)
	Private m_ListDiametersCount As Integer
	Private m_ListDiametersGaz As List(Of String)
	Private m_ListDiametersGazCount As Integer
	Private m_DiametersCollection As Collection(Of FittingsDiameters)
	Private m_DiametersCollectionCount As Integer
	''' <summary>
	''' Stays Nothing when CsLookupDimGaz reports no data; GetGazDiameter then falls back to
	''' millimetre text.
	''' </summary>
	Private m_DimGazDataTable As DataTable
	Private m_CurrentDiameter As String
	''' <summary>
	''' Position of CurrentDiameter in m_ListDiameters, or -1 when there is no size table or no
	''' exact match.
	''' </summary>
	Private m_CurrentDiameterIndex As Integer
	' ***************************************************************************************************************
	''' <summary>
	''' Constructeur qui enregistre une instance de type CsLookupTableDim à partir d'un document et d'un élément
	''' </summary>
	''' <param name="Doc">Document</param>
	''' <param name="eElement">Elément</param>
	Public Sub New(Doc As Document, eElement As Element, AddEmptyRow As Boolean)
		m_Doc = Doc
		' CType throws InvalidCastException when the element is not a FamilyInstance.
		m_FamilyInstance = CType(eElement, FamilyInstance)
		m_AddEmptyRow = AddEmptyRow
		InitVariables()
	End Sub
	''' <summary>
	''' Constructeur qui enregistre une instance de type CsLookupTableDim à partir d'une Famille Instance
	''' </summary>
	''' <param name="Fis">Famille Instance</param>
	Public Sub New(Fis As FamilyInstance, AddEmptyRow As Boolean)
		m_Doc = Fis.Document
		m_FamilyInstance = Fis
		m_AddEmptyRow = AddEmptyRow
		InitVariables()
	End Sub
	''' <summary>
	''' Procédure d'INIT de CsLookupTableDim
	''' </summary>
	Private Sub InitVariables()
		' The gas table must be loaded before the list builders below, because SetDiametersGazList
		' and SetDiametersCollection call GetGazDiameter.
		Dim _dim As New CsLookupDimGaz
		If _dim.ExistCvsDimGaz Then
			m_DimGazDataTable = _dim.DimGazDataTable
		End If
		_dim = Nothing

		m_TableDimName = GetTableDimName(m_FamilyInstance)
		' Under VB string equality, a Nothing from AsString compares equal to String.Empty, so a
		' missing or unset value also counts as no table.
		m_ExistTableDim = (m_TableDimName <> String.Empty)
		' Starts empty so DiametersCollection is never Nothing, even when the element has no size
		' table.
		m_DiametersCollection = New Collection(Of FittingsDiameters)
		m_DiametersCollectionCount = m_DiametersCollection.Count

		If m_ExistTableDim = True Then
			m_FamilySizeTable = GetTableDim()
			m_TableDim = SetToDataTableDim(m_FamilySizeTable)
			m_TableDimCount = m_TableDim.Rows.Count

			m_TableDiameters = SetToDataTableDiameters(m_FamilySizeTable)
			' Order matters: all-null rows are removed before the count is taken, and the list
			' builders read both m_TableDiameters and m_TableDiametersCount.
			ControlDbNullInData()
			m_TableDiametersCount = m_TableDiameters.Rows.Count
			m_ListDiameters = SetDiametersList()
			m_ListDiametersCount = m_ListDiameters.Count
			m_ListDiametersGaz = SetDiametersGazList()
			m_ListDiametersGazCount = m_ListDiametersGaz.Count
			m_DiametersCollection = SetDiametersCollection()

			m_DiametersCollectionCount = m_DiametersCollection.Count
			' The instance string must equal a list entry exactly, so the list has to be built
			' before this lookup.
			m_CurrentDiameter = RetrieveCurrentDiameter(m_FamilyInstance)
			m_CurrentDiameterIndex = GetCurrentDiameterIndex(m_CurrentDiameter)
		Else
			' Without a table, TableDim, TableDiameters, ListDiameters and ListDiametersGaz stay
			' Nothing and their counts stay 0.
			m_CurrentDiameter = ""
			m_CurrentDiameterIndex = -1
		End If
	End Sub

#Region "Proprietes Get Set"
	''' <summary>
	''' Setting Doc or FamilyInstance rebuilds nothing; tables and lists keep the values computed at
	''' construction.
	''' </summary>
	Public Property Doc() As Document
		Get
			Return m_Doc
		End Get
		Set(ByVal value As Document)
			m_Doc = value
		End Set
	End Property

	Public ReadOnly Property TableDimName() As String
		Get
			Return m_TableDimName
		End Get
	End Property

	Public ReadOnly Property FamilySizeTable() As FamilySizeTable
		Get
			Return m_FamilySizeTable
		End Get
	End Property
	Public ReadOnly Property TableDimExist() As Boolean
		Get
			Return m_ExistTableDim
		End Get
	End Property

	Public Property FamilyInstance() As FamilyInstance
		Get
			Return m_FamilyInstance
		End Get
		Set(ByVal value As FamilyInstance)
			m_FamilyInstance = value
		End Set
	End Property

	Public ReadOnly Property TableDim() As DataTable
		Get
			Return m_TableDim
		End Get
	End Property
	Public ReadOnly Property TableDimCount() As Integer
		Get
			Return m_TableDimCount
		End Get
	End Property

	Public ReadOnly Property TableDiameters() As DataTable
		Get
			Return m_TableDiameters
		End Get
	End Property
	Public ReadOnly Property TableDiametersCount() As Integer
		Get
			Return m_TableDiametersCount
		End Get
	End Property

	Public ReadOnly Property ListDiameters() As List(Of String)
		Get
			Return m_ListDiameters
		End Get
	End Property

	Public ReadOnly Property ListDiametersCount() As Integer
		Get
			Return m_ListDiametersCount
		End Get
	End Property
	Public ReadOnly Property ListDiametersGaz() As List(Of String)
		Get
			Return m_ListDiametersGaz
		End Get
	End Property

	Public ReadOnly Property ListDiametersGazCount() As Integer
		Get
			Return m_ListDiametersGazCount
		End Get
	End Property
	Public ReadOnly Property CurrentDiameter() As String
		Get
			Return m_CurrentDiameter
		End Get
	End Property

	Public ReadOnly Property CurrentDiameterIndex() As Integer
		Get
			Return m_CurrentDiameterIndex
		End Get
	End Property
	Public ReadOnly Property DiametersCollection() As Collection(Of FittingsDiameters)
		Get
			Return m_DiametersCollection
		End Get
	End Property

	Public ReadOnly Property DiametersCollectionCount() As Integer
		Get
			Return m_DiametersCollectionCount
		End Get
	End Property

	''' <summary>
	''' Changing this after construction leaves the built lists untouched; only later calls to
	''' SetToDataTableDiameters see the new value.
	''' </summary>
	Public Property AddEmptyRow() As Boolean
		Get
			Return m_AddEmptyRow
		End Get
		Set(ByVal value As Boolean)
			m_AddEmptyRow = value
		End Set
	End Property


#End Region
	''' <summary>
	''' Retour la Table de dimension utilisé par un Elément
	''' </summary>
	Private Function GetTableDim() As FamilySizeTable
		' Fetches the size table by the name from GetTableDimName through the size-table manager
		' of the instance's family. Returns Nothing when that family has no manager or no size
		' tables.
		Dim _TableDim As FamilySizeTable = Nothing
		Dim vFamily As Family = FamilyInstance.Symbol.Family
		Dim _FamilySizeTableManager As FamilySizeTableManager = FamilySizeTableManager.GetFamilySizeTableManager(Doc, vFamily.Id)

		If _FamilySizeTableManager IsNot Nothing Then
			If _FamilySizeTableManager.NumberOfSizeTables > 0 Then
				_FamilySizeTableManager.GetAllSizeTableNames()
				_TableDim = _FamilySizeTableManager.GetSizeTable(m_TableDimName)
			End If
		End If
		Return _TableDim
	End Function

	''' <summary>
	''' Resolves the name in three steps. First comes the element type's Table_Dim. Then the
	''' instance's own Table_Dim replaces it whenever the instance has that parameter. If the name
	''' is still empty, the instance parameters are scanned by definition name, ignoring case, using
	''' AsValueString, and the last match wins.
	''' </summary>
	Private Function GetTableDimName(Elm As Element) As String
		Dim _TableName As String = String.Empty
		Dim vElementType As ElementType = TryCast(m_Doc.GetElement(Elm.GetTypeId()), ElementType)
		Dim vParameterSet As ParameterSet = Elm.Parameters
		Dim vParameter As Parameter
		If vElementType IsNot Nothing Then
			vParameter = vElementType.LookupParameter("Table_Dim")
			If vParameter IsNot Nothing Then
				_TableName = vParameter.AsString()
			End If
		End If
		vParameter = Elm.LookupParameter("Table_Dim")
		If vParameter IsNot Nothing Then
			_TableName = vParameter.AsString()
		End If

		If _TableName = String.Empty Then
			For Each pf As Parameter In vParameterSet
				If pf.Definition.Name = "Table_Dim" Then
					_TableName = pf.AsValueString()
				End If
			Next
		End If

		Return _TableName
	End Function



#Region "Construction des datas tbales et listes de diamètres"
	''' <summary>
	''' Copies the whole size table, one DataTable column per size-table column in the same order,
	''' so the value loop can write cells by index.
	''' </summary>
	Public Function SetToDataTableDim(FamilySizeTable As FamilySizeTable) As DataTable
		Dim _dat As New DataTable
		Dim _datNewRow As DataRow
		Dim _AddNewRow As Boolean
		If FamilySizeTable IsNot Nothing Then
			If FamilySizeTable.NumberOfColumns > 0 Then
				For i = 0 To FamilySizeTable.NumberOfColumns - 1
					Dim clm As FamilySizeTableColumn = FamilySizeTable.GetColumnHeader(i)
					Dim NameColoumn As String = clm.Name
					Dim UType As ForgeTypeId = clm.GetUnitTypeId()
					Dim specType As ForgeTypeId = clm.GetSpecTypeId()
					' The first column is renamed "No Article" whatever its header says.
					If i = 0 Then NameColoumn = "No Article"
					Dim dtcolumn As Type = Type.GetType("System.String")
					' Angle and Length specs become Double. Number becomes Int32 for Type,
					' Type_Rac, Custom and rv3, matched ignoring case, and Decimal otherwise. Any
					' other spec stays String.
					Select Case specType
						Case SpecTypeId.Angle, SpecTypeId.Length
							dtcolumn = Type.GetType("System.Double")
						Case SpecTypeId.Number
							Select Case NameColoumn
								Case "Type", "Type_Rac", "Custom", "rv3"
									dtcolumn = Type.GetType("System.Int32")
								Case Else
									dtcolumn = Type.GetType("System.Decimal")
							End Select
					End Select

					GetIsColonneDiameter(NameColoumn, _dat.Columns.Count)
					_dat.Columns.Add(NameColoumn, dtcolumn)

				Next
			End If
		End If
		If FamilySizeTable IsNot Nothing Then
			If FamilySizeTable.NumberOfRows > 0 Then
				For row = 0 To FamilySizeTable.NumberOfRows - 1
					_datNewRow = _dat.NewRow()
					_AddNewRow = True
					For column = 0 To FamilySizeTable.NumberOfColumns - 1
						' Cells are parsed with the invariant culture and NumberStyles.Number. A
						' string that does not parse, for example one with text after the number,
						' leaves the cell DBNull instead of failing. A Length cell reading "25.5"
						' gives 25.5.
						Dim StrValue As String = FamilySizeTable.AsValueString(row, column).ToString(Globalization.CultureInfo.InvariantCulture)
						Select Case _dat.Columns(column).ColumnName
							' Parsed as integers whatever the column type: "25.0" gives 25, while
							' "25.5" fails and leaves DBNull.
							Case "Type_Rac", "Type"
								Dim intTypeValue As Integer
								If Integer.TryParse(StrValue, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, intTypeValue) Then
									_datNewRow(column) = intTypeValue
								End If

							Case "Custom", "rv3"
								Dim intTypeValue As Integer
								If Integer.TryParse(StrValue, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, intTypeValue) Then
									_datNewRow(column) = intTypeValue
								End If

							Case Else
								Select Case _dat.Columns(column).DataType
									Case Type.GetType("System.String")
										_datNewRow(column) = StrValue

									Case Type.GetType("System.Int32")
										Dim intTypeValue As Integer
										If Integer.TryParse(StrValue, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, intTypeValue) Then
											_datNewRow(column) = intTypeValue
										End If

									Case Type.GetType("System.Double")
										Dim dblTypeValue As Double
										If Double.TryParse(StrValue, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, dblTypeValue) Then
											_datNewRow(column) = dblTypeValue
										End If

									Case Type.GetType("System.Decimal")
										Dim decTypeValue As Decimal
										If Decimal.TryParse(StrValue, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, decTypeValue) Then
											_datNewRow(column) = decTypeValue
										End If

								End Select

						End Select
					Next
					' _AddNewRow is set True for each row, so every size-table row appears, even
					' one whose cells all failed to parse.
					If _AddNewRow = True Then
						_dat.Rows.Add(_datNewRow)
					End If
				Next
			End If
		End If

		Return _dat
	End Function

	''' <summary>
	''' Keeps only Length columns accepted by GetIsColonneDiameter, typed Double, in size-table
	''' order. A Nothing table yields no columns and no rows of values. With AddEmptyRow, row 0 is
	''' an all-zero placeholder so list index 0 can stand for -Aucun-.
	''' </summary>
	Public Function SetToDataTableDiameters(FamilySizeTable As FamilySizeTable) As DataTable
		Dim _dat As New DataTable
		Dim _datNewRow As DataRow

		If FamilySizeTable IsNot Nothing AndAlso FamilySizeTable.NumberOfColumns > 0 Then
			For i = 0 To FamilySizeTable.NumberOfColumns - 1
				Dim clm As FamilySizeTableColumn = FamilySizeTable.GetColumnHeader(i)
				Dim NameColoumn As String = clm.Name
				Dim UType As ForgeTypeId = clm.GetUnitTypeId()
				Dim SpecType As ForgeTypeId = clm.GetSpecTypeId()
				Dim dtcolumn As Type = Type.GetType("System.Double")
				' A column is kept only if its header passes GetIsColonneDiameter and its spec is
				' Length, so for example d4, or a d column of another spec, is dropped.
				If GetIsColonneDiameter(NameColoumn, i) Then
					If SpecType = SpecTypeId.Length Then
						_dat.Columns.Add(NameColoumn, dtcolumn)
					End If
				End If

			Next
		End If

		' Added before the data rows so the placeholder is row 0; its zeros keep
		' ControlDbNullInData from removing it.
		If AddEmptyRow = True Then
			_datNewRow = _dat.NewRow()
			For i = 0 To _dat.Columns.Count - 1
				_datNewRow(i) = 0
			Next
			_dat.Rows.Add(_datNewRow)
		End If


		If FamilySizeTable IsNot Nothing AndAlso FamilySizeTable.NumberOfRows > 0 Then
			For row = 0 To FamilySizeTable.NumberOfRows - 1
				_datNewRow = _dat.NewRow()

				For column = 0 To FamilySizeTable.NumberOfColumns - 1

					Dim clm As FamilySizeTableColumn = FamilySizeTable.GetColumnHeader(column)
					Dim NameColoumn As String = clm.Name
					Dim UType As ForgeTypeId = clm.GetUnitTypeId()
					Dim SpecType As ForgeTypeId = clm.GetSpecTypeId()

					' The header and spec test is repeated per cell so that only cells of kept
					' columns are written, addressed by column name.
					If GetIsColonneDiameter(NameColoumn, column) Then
						If SpecType = SpecTypeId.Length Then
							Dim StrValue As String = FamilySizeTable.AsValueString(row, column).ToString(Globalization.CultureInfo.InvariantCulture)
							Dim dblTypeValue As Double
							If Double.TryParse(StrValue, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, dblTypeValue) Then
								_datNewRow(NameColoumn) = dblTypeValue

							End If
						End If

					End If

				Next
				' Every size-table row is added even if no cell parsed; ControlDbNullInData later
				' removes rows that are entirely DBNull.
				_dat.Rows.Add(_datNewRow)
			Next
		End If

		m_TableDiametersCount = _dat.Rows.Count
		Return _dat
	End Function

	Private Function GetIsColonneDiameter(ColumnName As String) As Boolean
		Return ColumnName.StartsWith("d") And ColumnName.Length = 1 Or ColumnName.StartsWith("d1") And ColumnName.Length = 2 Or ColumnName.StartsWith("d2") And ColumnName.Length = 2 Or ColumnName.StartsWith("d3") And ColumnName.Length = 2
	End Function

	Private Function GetIsColonneDiameter(ColumnName As String, IndexColoumn As Integer) As Boolean

		' And binds tighter than Or, so exactly d, R, G, Rp, d1, d2 and d3 are accepted.
		' StartsWith is case-sensitive, so D or rp are rejected.
		Return ColumnName.StartsWith("d") And ColumnName.Length = 1 Or
									 ColumnName.StartsWith("R") And ColumnName.Length = 1 Or
								   ColumnName.StartsWith("G") And ColumnName.Length = 1 Or
								   ColumnName.StartsWith("Rp") And ColumnName.Length = 2 Or
								   ColumnName.StartsWith("d1") And ColumnName.Length = 2 Or
								   ColumnName.StartsWith("d2") And ColumnName.Length = 2 Or
								   ColumnName.StartsWith("d3") And ColumnName.Length = 2
	End Function

	Private Function DataTableDiametersToList(DataTableDiameters As DataTable) As List(Of String)
		Dim _List As New List(Of String)
		Dim NbColumns As Integer = DataTableDiameters.Columns.Count
		For Each dr As Object In DataTableDiameters.Rows
		Next
		Return _List
	End Function

	''' <summary>
	''' Joins each row's cells in column order into one millimetre label; cells of 20 and 16 give
	''' "20mm-16mm". With AddEmptyRow, "-Aucun-" takes the place of the zero row 0, so list index i
	''' matches table row i. Numbers use the current culture's format. A DBNull cell prints as empty
	''' text, giving "mm", and more than five columns give "-".
	''' </summary>
	Private Function SetDiametersList() As List(Of String)
		Dim _List As New List(Of String)
		Dim IdxStart As Integer = 1
		If m_AddEmptyRow = True Then
			_List.Add("-Aucun-")
			IdxStart = 1
		Else
			IdxStart = 0
		End If

		If m_TableDiametersCount > 0 Then
			Dim DRow As DataRow
			Dim ColCount As Integer = m_TableDiameters.Columns.Count
			For i As Integer = IdxStart To m_TableDiameters.Rows.Count - 1
				DRow = m_TableDiameters.Rows(i)
				Select Case ColCount
					Case 1
						_List.Add(String.Format("{0}mm", DRow.Item(0)))
					Case 2
						_List.Add(String.Format("{0}mm-{1}mm", DRow.Item(0), DRow.Item(1)))
					Case 3
						_List.Add(String.Format("{0}mm-{1}mm-{2}mm", DRow.Item(0), DRow.Item(1), DRow.Item(2)))
					Case 4
						_List.Add(String.Format("{0}mm-{1}mm-{2}mm-{3}mm", DRow.Item(0), DRow.Item(1), DRow.Item(2), DRow.Item(3)))
					Case 5
						_List.Add(String.Format("{0}mm-{1}mm-{2}mm-{3}mm-{4}mm", DRow.Item(0), DRow.Item(1), DRow.Item(2), DRow.Item(3), DRow.Item(4)))
					Case Else
						_List.Add("-")
				End Select

			Next
		End If
		Return _List
	End Function
	''' <summary>
	''' Same row walk as SetDiametersList, but each cell goes through GetGazDiameter. A cell found
	''' in the gas table shows that table's Diameter text, an unmatched 20 shows "20mm" and a DBNull
	''' cell shows "?". Parts are joined with "-" and no extra unit, and list index again equals
	''' table row index.
	''' </summary>
	Private Function SetDiametersGazList() As List(Of String)
		Dim _List As New List(Of String)
		Dim IdxStart As Integer = 1
		If m_AddEmptyRow = True Then
			_List.Add("-Aucun-")
			IdxStart = 1
		Else
			IdxStart = 0
		End If

		If m_TableDiametersCount > 0 Then
			Dim DRow As DataRow
			Dim ColCount As Integer = m_TableDiameters.Columns.Count
			For i As Integer = IdxStart To m_TableDiameters.Rows.Count - 1
				DRow = m_TableDiameters.Rows(i)
				Select Case ColCount
					Case 1
						_List.Add(String.Format("{0}", GetGazDiameter(DRow.Item(0))))
					Case 2
						_List.Add(String.Format("{0}-{1}", GetGazDiameter(DRow.Item(0)), GetGazDiameter(DRow.Item(1))))
					Case 3
						_List.Add(String.Format("{0}-{1}-{2}", GetGazDiameter(DRow.Item(0)), GetGazDiameter(DRow.Item(1)), GetGazDiameter(DRow.Item(2))))
					Case 4
						_List.Add(String.Format("{0}-{1}-{2}-{3}", GetGazDiameter(DRow.Item(0)), GetGazDiameter(DRow.Item(1)), GetGazDiameter(DRow.Item(2)), GetGazDiameter(DRow.Item(3))))
					Case 5
						_List.Add(String.Format("{0}-{1}-{2}-{3}-{4}", GetGazDiameter(DRow.Item(0)), GetGazDiameter(DRow.Item(1)), GetGazDiameter(DRow.Item(2)), GetGazDiameter(DRow.Item(3)), GetGazDiameter(DRow.Item(4))))
					Case Else
						_List.Add("-")
				End Select

			Next
		End If
		Return _List
	End Function

	''' <summary>
	''' Pairs both labels of a row in one FittingsDiameters whose Index is the table row, which is
	''' also its position in ListDiameters. The placeholder has Index 0 and "-Aucun-" for both
	''' labels. Only one to four columns are formatted; any other column count gives "0mm" and "0".
	''' </summary>
	Private Function SetDiametersCollection() As Collection(Of FittingsDiameters)

		Dim _Collection As New Collection(Of FittingsDiameters)
		Dim IdxStart As Integer = 1
		If m_AddEmptyRow = True Then
			_Collection.Add(New FittingsDiameters() With {
				.Index = 0,
				.DiameterMillimetter = "-Aucun-",
				.DiameterGaz = "-Aucun-"
			})
			IdxStart = 1
		Else
			IdxStart = 0
		End If

		If m_TableDiametersCount > 0 Then
			Dim DRow As DataRow
			Dim ColCount As Integer = m_TableDiameters.Columns.Count

			For i As Integer = IdxStart To m_TableDiameters.Rows.Count - 1
				DRow = m_TableDiameters.Rows(i)
				Select Case ColCount
					Case 1
						_Collection.Add(New FittingsDiameters() With {
							.Index = i,
							.DiameterMillimetter = String.Format("{0}mm", DRow.Item(0)),
							.DiameterGaz = String.Format("{0}", GetGazDiameter(DRow.Item(0)))
						})
					Case 2
						_Collection.Add(New FittingsDiameters() With {
							.Index = i,
							.DiameterMillimetter = String.Format("{0}mm-{1}mm", DRow.Item(0), DRow.Item(1)),
							.DiameterGaz = String.Format("{0}-{1}", GetGazDiameter(DRow.Item(0)), GetGazDiameter(DRow.Item(1)))
						})

					Case 3
						_Collection.Add(New FittingsDiameters() With {
							.Index = i,
							.DiameterMillimetter = String.Format("{0}mm-{1}mm-{2}mm", DRow.Item(0), DRow.Item(1), DRow.Item(2)),
							.DiameterGaz = String.Format("{0}-{1}-{2}", GetGazDiameter(DRow.Item(0)), GetGazDiameter(DRow.Item(1)), GetGazDiameter(DRow.Item(2)))
						})

					Case 4
						_Collection.Add(New FittingsDiameters() With {
							.Index = i,
							.DiameterMillimetter = String.Format("{0}mm-{1}mm-{2}mm-{3}mm", DRow.Item(0), DRow.Item(1), DRow.Item(2), DRow.Item(3)),
							.DiameterGaz = String.Format("{0}-{1}-{2}-{3}", GetGazDiameter(DRow.Item(0)), GetGazDiameter(DRow.Item(1)), GetGazDiameter(DRow.Item(2)), GetGazDiameter(DRow.Item(3)))
						})
					Case Else
						_Collection.Add(New FittingsDiameters() With {
							.Index = i,
							.DiameterMillimetter = String.Format("{0}mm", 0),
							.DiameterGaz = String.Format("{0}", 0)
						})


				End Select

			Next
		End If
		Return _Collection
	End Function

#End Region

	''' <summary>
	''' Contrôle et supprime les DbNulls dans Table_Diamètres
	''' </summary>
	Private Sub ControlDbNullInData()
		' Walks rows from last to first so a deletion does not shift the rows still to visit. A
		' row goes only when every column is DBNull, so partly parsed rows still reach the lists.
		' These rows were added and never accepted, so Delete removes them from the collection at
		' once.
		Dim drCols As Integer = 0

		For r As Integer = TableDiameters.Rows.Count - 1 To 0 Step -1
			Dim row As DataRow = TableDiameters.Rows(r)
			drCols = 0
			For c As Integer = 0 To TableDiameters.Columns.Count - 1
				If row.IsNull(c) Then drCols += 1
			Next
			If drCols = TableDiameters.Columns.Count Then
				row.Delete()
			End If

		Next

	End Sub

	''' <summary>
	''' Retourne le valeur G ou R d'un diamètre
	''' </summary>
	''' <param name="ObjDiameter">Obj</param>
	''' <returns>le Diamètre DN</returns>
	Public Function GetGazDiameter(ObjDiameter As Object) As String
		' DBNull gives "?"; any other value is cast with CType, which throws if it cannot become a
		' Double.
		If ObjDiameter IsNot DBNull.Value Then
			Return GetGazDiameter(CType(ObjDiameter, Double))
		Else
			Return "?"
		End If

	End Function

	''' <summary>
	''' Retourne le valeur G ou R d'un diamètre
	''' </summary>
	''' <param name="Diameter">Double</param>
	''' <returns>le Diamètre DN</returns>
	Public Function GetGazDiameter(Diameter As Double) As String
		' Defaults to millimetre text, so 25 gives "25mm" when no gas table is loaded or no row
		' matches.
		Dim _str As String = Diameter.ToString() + "mm"
		' Select expression comparing column d with the number's current-culture text, e.g. d='25'
		' for 25.
		Dim finter As String = "d='" + Diameter.ToString() + "'"

		If m_DimGazDataTable IsNot Nothing AndAlso m_DimGazDataTable.Rows.Count > 0 Then
			Dim _drow() As DataRow = m_DimGazDataTable.Select(finter)
			If _drow.Length > 0 Then
				' Only the first matching row counts; its Diameter column becomes the result.
				_str = _drow(0)("Diameter").ToString()
			End If
		End If
		Return _str
	End Function

	''' <summary>
	''' Retourne le diamètre affiché dans le support
	''' </summary>
	''' <param name="Fis">FamilyInstance</param>
	''' <returns>Diamètre du raccord</returns>
	Private Function RetrieveCurrentDiameter(Fis As FamilyInstance) As String
		' Reads instance parameters d, d1, d2, d3 and d4 in that order and skips absent ones. Each
		' AsDouble value is converted with FeetToMilimeter, and the parts are joined with "-", so
		' d1 and d2 give e.g. "20mm-16mm". To be found in ListDiameters, the table's diameter
		' columns must come in the same order and format the same way.
		Dim _strDim As String
		Dim _strDims() As String
		_strDims = {"d", "d1", "d2", "d3", "d4"}
		_strDim = String.Empty

		Dim vParameterSet As ParameterSet = Fis.Parameters
		For Each strPara As String In _strDims
			Dim fParameter As Parameter = FindParaByName(vParameterSet, strPara)
			If fParameter IsNot Nothing Then
				If _strDim = String.Empty Then
					_strDim = fParameter.AsDouble().FeetToMilimeter.ToString + "mm"
				Else
					_strDim = _strDim + "-" + fParameter.AsDouble().FeetToMilimeter.ToString + "mm"
				End If

			End If
		Next

		Return _strDim
	End Function

	''' <summary>
	''' Retourne la position (index) de l'élément courant dans la liste 
	''' </summary>
	''' <param name="CurrentDiameter">Diamètre courant</param>
	''' <returns>Index de l'élément courant</returns>
	Private Function GetCurrentDiameterIndex(CurrentDiameter As String) As Integer
		' List.Contains and IndexOf use ordinal equality, not Option Compare Text, so case and
		' number text must match exactly. With duplicate labels the first position wins; no match
		' gives -1.
		Dim _indx = -1

		If m_ListDiameters.Contains(CurrentDiameter) Then
			_indx = m_ListDiameters.IndexOf(CurrentDiameter)
		End If

		Return _indx
	End Function

	''' <summary>
	''' Detect si une DataRow existe déja dans une DataTable
	''' </summary>
	''' <param name="T">Datatable</param>
	''' <param name="R">Datarow</param>
	''' <returns>Vrai si contient False si non</returns>
	Private Function ContainDataRowInDataTable(T As DataTable, R As DataRow) As Boolean
		Dim _bl As Boolean = False
		For Each drow As DataRow In T.Rows
			If drow.ItemArray.SequenceEqual(R.ItemArray) Then
				Return True
			End If
		Next

		Return _bl
	End Function

	''' <summary>
	''' Trouve un paramétre dans une ParameterSet à partir d'un nom
	''' </summary>
	''' <param name="paras">ParameterSet</param>
	''' <param name="name">Nom du paramétre</param>
	''' <returns>le paramétre ou nothing</returns>
	Private Function FindParaByName(paras As ParameterSet, name As String) As Parameter
		' Returns the first parameter whose definition name matches, ignoring case under Option
		' Compare Text, or Nothing when none does.
		Dim target As Parameter = Nothing
		For Each item As Parameter In paras
			If item.Definition.Name = name Then
				target = item
				Exit For
			End If
		Next
		Return target
	End Function

End Class
