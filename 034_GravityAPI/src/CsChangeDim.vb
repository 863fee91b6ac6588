' Lets a user pick new diameters for a Revit pipe fitting from its family size table and writes
' them back to the element. The constructor does all the work through Initialize. It reads the
' size table named by the element's "Table_Dim" parameter and copies it into a DataTable. It
' renames the diameter columns to match the family's first diameter parameter, shows a DimFitting
' dialog owned by the Revit window, and on confirmation sets the chosen non-zero diameters inside
' one transaction. IsValid records whether a diameter of at least 15 was picked. Option Compare
' Text makes every string "=" and Select Case in the file case-insensitive.
Option Compare Text

Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.API.Common
Imports Gravity.WIN.Common
Imports System.Reflection
Imports System.Windows.Interop

Public Class CsChangeDim

#Region "Properties..."
    Private m_Doc As Document
    Public Property Doc() As DB.Document
        Get
            Return Me.m_Doc
        End Get
        Set(value As DB.Document)
            Me.m_Doc = value
        End Set
    End Property

    ''' <summary>
    ''' Set once by the constructor from Initialize; false when the dialog was cancelled, no table
    ''' rows existed or an exception was caught.
    ''' </summary>
    Private m_Isvalid As Boolean
    Public Property IsValid() As Boolean
        Get
            Return Me.m_Isvalid
        End Get
        Set(value As Boolean)
            Me.m_Isvalid = value
        End Set
    End Property

    Private m_MainWindowHandle As IntPtr
    Public Property MainWindowHandle() As IntPtr
        Get
            Return Me.m_MainWindowHandle
        End Get
        Set(value As IntPtr)
            Me.m_MainWindowHandle = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by SetToDataTableDim and then pruned and column-renamed in Initialize; stays Nothing
    ''' when the family has no matching size table.
    ''' </summary>
    Private m_DataTableDim As DataTable
    Public ReadOnly Property DataTableDim() As DataTable
        Get
            Return m_DataTableDim
        End Get
    End Property

    ''' <summary>
    ''' Holds the last non-zero diameter taken from the dialog's selected item; stays 0 when nothing
    ''' is applied, which makes IsValid false.
    ''' </summary>
    Private m_NewDiameter As Double
    Public Property NewDiameter As Double
        Get
            Return m_NewDiameter
        End Get
        Set(value As Double)
            m_NewDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Doc and MainWindowHandle must be stored before Initialize runs, because Initialize reads
    ''' them. Building an instance shows a modal dialog and may write to the document, so the caller
    ''' only needs to read IsValid afterwards.
    ''' </summary>
    Public Sub New(ByVal Doc As Document,
                   ByVal MainWindowHandle As System.IntPtr,
                   ByVal Element As Element)
        Me.m_Doc = Doc
        Me.m_MainWindowHandle = MainWindowHandle
        m_Isvalid = Me.Initialize(Element)
    End Sub

#End Region

#Region "Public function's..."

    Private Function Initialize(ByVal Element As Element) As Boolean

        'Récuperation du nom de la table dimension importée dans la famille...
        Dim TableDimName As String = String.Empty
        ' Stays Undefined unless the element's MEP model is a MechanicalFitting; the dialog
        ' receives it as text.
        Dim Pt = DB.PartType.Undefined

        Try

            Dim ID_Type = Element.GetTypeId()
            Dim Elem_Type = TryCast(Doc.GetElement(ID_Type), ElementType)
            ' A non-FamilyInstance element throws InvalidCastException here; the catch block below
            ' reports it and IsValid ends false.
            Dim Fis = CType(Element, FamilyInstance)
            Dim Fs = Fis.Symbol
            Dim Fm = Fs.Family
            Dim Mp = Fis.MEPModel

            'Gestion des dimension...
            If (Mp IsNot Nothing) Then
                Dim Mf = TryCast(Mp, DB.Mechanical.MechanicalFitting)
                If (Mf IsNot Nothing) Then
                    Pt = Mf.PartType
                End If
            End If
            Dim Fc_Names = System.Enum.GetNames(GetType(BuiltInParameter))
            Dim DataTableDim = New CsLookupDimGaz().DimGazDataTable

            'Gestion des dimensions, récupération du nom de la table dimension appliquer sur le raccord
            TableDimName = GetTableDimName(Doc, Element)
            ' Nothing is returned when the family has no size table manager or no tables, and then
            ' the dialog is skipped because DataTableDim stays Nothing.
            Dim FsT As FamilySizeTable = GetTableDim(Doc, Fis, TableDimName)

            Dim Diamétre As Double
            If (FsT IsNot Nothing) Then
                'Retrieve and set dims...
                Me.m_DataTableDim = SetToDataTableDim(FsT)
                ' Pruning runs only on a freshly built table, before the diameter columns are
                ' renamed.
                Me.ControlDbNullInData()
            End If

            'Vérifie si le diamétre dans la famille est différent que celui dans la table des dimensions...
            Dim FcDim As String = GetFirstDiameterFamily(Element)
            ' The family diameter is read from the first of "d", "d1".."d5" that exists on the
            ' element, so the dialog can show the current size.
            Diamétre = GetDoubleParameterByName(Doc, Element, FcDim)
            ' An empty result here means no table exists, and neither renaming branch below can
            ' then match.
            Dim DtDim As String = If(Me.m_DataTableDim Is Nothing, String.Empty, GetFirstDiameterDataTable())

            'Changer la dimension dans la table si le diamétre principale ne correspond pas...
            If (FcDim = "d" And DtDim = "d1") Then
                Me.m_DataTableDim.Columns("d1").ColumnName = FcDim
                For Each Column As DataColumn In Me.m_DataTableDim.Columns
                    For i As Integer = 2 To 5
                        Dim DimColumnName As String = "d" & (i - 1).ToString()
                        If (Me.m_DataTableDim.Columns.Contains("d" & i.ToString()) AndAlso Not Me.m_DataTableDim.Columns.Contains(DimColumnName)) Then
                            Me.m_DataTableDim.Columns("d" & i.ToString()).ColumnName = DimColumnName
                        End If
                    Next
                Next
            ElseIf (FcDim = "d1" And DtDim = "d") Then
                ' Names are shifted upward from d10 down to d0 so each rename targets a name
                ' already vacated. Example: d,d1,d2 gives d2→d3, d1→d2, then "d"→"d1"; going
                ' upward instead would collide with an existing column.
                For cn As Integer = 10 To 0 Step -1
                    Dim ColumnName As String = "d" & cn.ToString()
                    If (Me.m_DataTableDim.Columns.Contains(ColumnName)) Then
                        Me.m_DataTableDim.Columns(ColumnName).ColumnName = "d" & (cn + 1).ToString()
                    End If
                Next
                Me.m_DataTableDim.Columns("d").ColumnName = FcDim
            End If

            Dim Type_Rac As Integer = 0
            Dim Type_Rac_Str As String = GetStringParameterByName(Doc, Element, "Type_Rac")
            Dim Type_Str As String = GetStringParameterByName(Doc, Element, "Type")
            ' A text "Type_Rac" parameter wins. Otherwise a numeric "Type" is used, and anything
            ' else leaves 0. A non-numeric Type_Rac makes CType throw, which lands in the catch
            ' block before the dialog opens.
            Select Case True
                Case (Type_Rac_Str = String.Empty AndAlso Type_Str <> String.Empty)
                    If (Integer.TryParse(Type_Str, System.Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, Type_Rac)) Then
                        Type_Rac = CType(Type_Str, Integer)
                    Else
                        Type_Rac = 0
                    End If

                Case (Type_Rac_Str <> String.Empty)
                    Type_Rac = CType(Type_Rac_Str, Integer)

            End Select
            ' A table whose columns were created but got no rows (for example after a duplicate
            ' column was rejected) shows no dialog.
            If (Me.DataTableDim IsNot Nothing AndAlso Me.DataTableDim.Rows.Count > 0) Then
                Dim Dim_Fitting = New DimFitting(Me.DataTableDim)
                ' Giving the WPF window the Revit main window as owner is what lets CenterOwner
                ' center it over Revit and keeps it modal to that window.
                Dim interopHelper = New Windows.Interop.WindowInteropHelper(Dim_Fitting)
                interopHelper.Owner = Me.MainWindowHandle
                Dim_Fitting.WindowStartupLocation = Windows.WindowStartupLocation.CenterOwner
                ' The family value is converted by FeetToMilimeter and rounded to two decimals for
                ' display. The dialog's chosen values come back in the same unit and are converted
                ' back in SetParameterDouble.
                Dim_Fitting.Diameter = Math.Round(Diamétre.FeetToMilimeter, 2)
                Dim_Fitting.PreviewImage = Elem_Type.GetPreviewImage(New System.Drawing.Size(200, 200)).ToBitmapImage()
                Dim_Fitting.FamilyName = Fm.Name.Replace("_", " ")
                Dim_Fitting.SymboleName = Fs.Name
                Dim_Fitting.Model = Me.GetFisBuiltInParameters(Fs, DB.BuiltInParameter.ALL_MODEL_MODEL)
                Dim_Fitting.Description = Me.GetFisBuiltInParameters(Fs, BuiltInParameter.ALL_MODEL_DESCRIPTION)
                Dim_Fitting.TypeRac = Type_Rac
                Dim_Fitting.PartType = Pt.ToString()
                Dim_Fitting.Code = GetStringParameterByName(Doc, Element, "SMZ_Code")
                Dim_Fitting.NoArticle = GetStringParameterByName(Doc, Element, "NoArticle_Text")

                ' ShowDialog returns a nullable Boolean; only an explicit True applies the
                ' selection, while False or no value leaves the element untouched.
                Dim Dim_R As Nullable(Of Boolean) = Dim_Fitting.ShowDialog()
                If (Dim_R.HasValue AndAlso Dim_R.Value) Then
                    Dim Item_Dim_Fitting As ItemDimFitting = Dim_Fitting.ItemDimSelected
                    Dim Parameters As Dictionary(Of String, Double) = New Dictionary(Of String, Double)()
                    ' Every Double property of the selected item that is non-zero and named d or
                    ' d1..d5 becomes a parameter to set. NewDiameter ends holding whichever such
                    ' property the reflection enumeration visits last.
                    For Each Pi As PropertyInfo In Item_Dim_Fitting.GetType().GetProperties()
                        If Pi.PropertyType Is GetType(Double) AndAlso CType(Pi.GetValue(Item_Dim_Fitting, Nothing), Double) <> 0.000000 Then
                            Select Case Pi.Name

                                Case Is = "d",
                                          "d1",
                                          "d2", "d3", "d4", "d5"

                                    Me.NewDiameter = CType(Pi.GetValue(Item_Dim_Fitting, Nothing), Double)
                                    Parameters.Add(Pi.Name, Me.NewDiameter)

                            End Select
                        End If
                    Next
                    Call Me.SetParameterDouble(Element, Parameters)
                End If
            End If

        Catch ex As Exception
            Dim Msg As String = "Une erreur c'est produite lors de l'initialisation du tableau des dimensions !." & vbCrLf & ex.Message
            TaskDialogMessages.TaskDialogErrorMsg("Tableau des dimensions", Msg)
        End Try

        ' Also false when an exception was caught earlier in this method, since NewDiameter keeps
        ' its initial 0.
        Return Me.NewDiameter >= 15 And Me.NewDiameter <> 0

    End Function

    ''' <summary>
    ''' "d" is preferred. Otherwise the first of d1..d5 present on the element is returned. An
    ''' element with none of them returns an empty string, and the diameter read then returns 0.
    ''' </summary>
    Private Function GetFirstDiameterFamily(ByVal Elem As Element) As String
        Dim Dim_Name As String = String.Empty
        If (Elem.LookupParameter("d") Is Nothing) Then
            For i As Integer = 1 To 5
                Dim Dn = "d" & i.ToString()
                If (Elem.LookupParameter(Dn) IsNot Nothing) Then
                    Dim_Name = Dn
                    Exit For
                End If
            Next
        Else
            Dim_Name = "d"
        End If

        Return Dim_Name
    End Function

    ''' <summary>
    ''' Mirrors GetFirstDiameterFamily against the table's columns, so both sides are compared using
    ''' the same preference order.
    ''' </summary>
    Private Function GetFirstDiameterDataTable() As String
        Dim Dim_Name As String = String.Empty
        If (Me.m_DataTableDim.Columns.Contains("d")) Then
            Dim_Name = "d"
        Else
            For i As Integer = 1 To 5
                Dim Dn = "d" & i.ToString()
                If (Me.m_DataTableDim.Columns.Contains(Dn)) Then
                    Dim_Name = Dn
                    Exit For
                End If
            Next
        End If

        Return Dim_Name
    End Function

    ''' <summary>
    ''' Writes all entries in one transaction, so the diameters change together. A missing or
    ''' read-only parameter is skipped and only sets a message, which is shown after the commit.
    ''' </summary>
    Private Sub SetParameterDouble(ByVal Elem As DB.Element, ByVal ParameterDictionary As Dictionary(Of String, Double))

        Dim Msg As String = String.Empty

        Try
            Using Trans As Transaction = New Transaction(Me.Doc, "Set diameter")
                Trans.Start()
                For Each Kvp As KeyValuePair(Of String, Double) In ParameterDictionary
                    Dim ParameterName = Kvp.Key
                    Dim Value = Kvp.Value
                    Dim Parameter = Elem.LookupParameter(ParameterName)
                    If (Parameter IsNot Nothing AndAlso Not Parameter.IsReadOnly) Then
                        ' Values arrive in the dialog's unit and are passed through
                        ' MilimeterToFeet before Set, mirroring the FeetToMilimeter conversion
                        ' used for display.
                        Parameter.Set(CType(Value, Double).MilimeterToFeet())
                    Else
                        Msg = String.Format("Ce raccord ne peut pas changer de diamètre, car les paramètres de diamètres sont en lecture seule !.")
                    End If

                Next
                ' If an exception is thrown before this point, the Using block disposes the
                ' started transaction without committing it, and the error dialog below is shown.
                Trans.Commit()
            End Using
        Catch ex As Exception
            Dim m As String = "Une erreur c'est produite lors de l'écriture des nouvelles dimensions !." & vbCrLf & ex.Message
            TaskDialogMessages.TaskDialogErrorMsg("SetParameterDouble", m)
        End Try
        ' The read-only notice is shown at most once, even when several parameters were skipped.
        If (Msg <> String.Empty) Then
            TaskDialogMessages.TaskDialogInfoMsg("Change un raccord de diamètre(s)", Msg)
        End If
    End Sub

    ''' <summary>
    ''' Returns the symbol's built-in parameter as AsString, or an empty string when the symbol or
    ''' parameter is missing; it feeds the Model and Description fields of the dialog.
    ''' </summary>
    Private Function GetFisBuiltInParameters(ByVal Fs As FamilySymbol, ByVal Bip As BuiltInParameter) As String

        Dim BuiltInValue As String = String.Empty

        If (Fs IsNot Nothing) Then
            Dim BuiltInParameter = Fs.Parameter(Bip)
            If (BuiltInParameter IsNot Nothing) Then
                Dim value As String = BuiltInParameter.AsValueString()
                BuiltInValue = BuiltInParameter.AsString()
            End If
        End If

        Return BuiltInValue

    End Function

    ''' <summary>
    ''' The lookup order is: type parameter first, then the instance parameter overrides it. Only if
    ''' the result is still empty are the instance parameters scanned by definition name using
    ''' AsValueString, where the last match wins.
    ''' </summary>
    Private Shared Function GetTableDimName(ByVal Doc As Document, ByVal Elm As Element) As String
        Dim TableDim_Value As String = String.Empty

        Dim Elm_Type As ElementType = TryCast(Doc.GetElement(Elm.GetTypeId()), ElementType)
        Dim Params = Elm.Parameters

        If (Elm_Type IsNot Nothing) Then
            Dim Paramater = Elm_Type.LookupParameter("Table_Dim")
            If (Paramater IsNot Nothing) Then
                TableDim_Value = Paramater.AsString()
            End If
        End If
        Dim Param = Elm.LookupParameter("Table_Dim")
        If (Param IsNot Nothing) Then
            TableDim_Value = Param.AsString()
        End If

        If (TableDim_Value = String.Empty) Then
            For Each P As Autodesk.Revit.DB.Parameter In Params
                If (P.Definition.Name = "Table_Dim") Then
                    TableDim_Value = P.AsValueString()
                End If
            Next
        End If
        Return TableDim_Value
    End Function

    ''' <summary>
    ''' Same type-then-instance-then-scan order as GetTableDimName, but for any parameter name; the
    ''' empty string signals "not found" to callers such as the Type_Rac selection.
    ''' </summary>
    Private Shared Function GetStringParameterByName(ByVal Doc As Document, ByVal Elm As Element, ByVal ParameterName As String) As String
        Dim Parameter_Value As String = String.Empty

        Dim Elm_Type As ElementType = TryCast(Doc.GetElement(Elm.GetTypeId()), ElementType)
        Dim Params = Elm.Parameters

        If (Elm_Type IsNot Nothing) Then
            Dim Paramater = Elm_Type.LookupParameter(ParameterName)
            If (Paramater IsNot Nothing) Then
                Parameter_Value = Paramater.AsString()
            End If
        End If
        Dim Param = Elm.LookupParameter(ParameterName)
        If (Param IsNot Nothing) Then
            Parameter_Value = Param.AsString()
        End If

        If (Parameter_Value = String.Empty) Then
            For Each P As Autodesk.Revit.DB.Parameter In Params
                If (P.Definition.Name = ParameterName) Then
                    Parameter_Value = P.AsValueString()
                End If
            Next
        End If
        Return Parameter_Value
    End Function

    ''' <summary>
    ''' Uses 0 as the "not found" signal, so a parameter that really holds 0 also triggers the scan
    ''' by definition name.
    ''' </summary>
    Private Shared Function GetDoubleParameterByName(ByVal Doc As Document, ByVal Elm As Element, ByVal ParameterName As String) As Double
        Dim Parameter_Value As Double

        Dim Elm_Type As ElementType = TryCast(Doc.GetElement(Elm.GetTypeId()), ElementType)
        Dim Params = Elm.Parameters

        If (Elm_Type IsNot Nothing) Then
            Dim Paramater = Elm_Type.LookupParameter(ParameterName)
            If (Paramater IsNot Nothing) Then
                Parameter_Value = Paramater.AsDouble()
            End If
        End If
        Dim Param = Elm.LookupParameter(ParameterName)
        If (Param IsNot Nothing) Then
            Parameter_Value = Param.AsDouble()
        End If

        If (Parameter_Value = 0.000000) Then
            For Each P As Autodesk.Revit.DB.Parameter In Params
                If (P.Definition.Name = ParameterName) Then
                    Parameter_Value = P.AsDouble()
                End If
            Next
        End If
        Return Parameter_Value
    End Function

    ''' <summary>
    ''' -1 marks "not found" and triggers the fallback scan, so a real value of -1 cannot be told
    ''' apart from a missing parameter.
    ''' </summary>
    Private Shared Function GetClampType(ByVal Doc As Document, ByVal Elm As Element) As Integer
        Dim ClampType As Integer = -1

        Dim Elm_Type As ElementType = TryCast(Doc.GetElement(Elm.GetTypeId()), ElementType)
        Dim Params = Elm.Parameters

        If (Elm_Type IsNot Nothing) Then
            Dim Paramater = Elm_Type.LookupParameter("Clamp_Type")
            If (Paramater IsNot Nothing) Then
                ClampType = Paramater.AsInteger()
            End If
        End If
        Dim Param = Elm.LookupParameter("Clamp_Type")
        If (Param IsNot Nothing) Then
            ClampType = Param.AsInteger()
        End If

        If (ClampType = -1) Then
            For Each P As Autodesk.Revit.DB.Parameter In Params
                If (P.Definition.Name = "Clamp_Type") Then
                    ClampType = P.AsInteger()
                End If
            Next
        End If
        Return ClampType
    End Function

    Private Shared Function GetTableDim(ByVal Doc As Document, ByVal Fis As FamilyInstance, ByVal TableDimName As String) As FamilySizeTable

        Dim Fs_Table As FamilySizeTable = Nothing

        Dim Fm = Fis.Symbol.Family
        ' Size tables are stored per family, so the manager is looked up from the instance's
        ' family id rather than from the instance.
        Dim Fs_Manager As FamilySizeTableManager = FamilySizeTableManager.GetFamilySizeTableManager(Doc, Fm.Id)
        Dim Fs_Names As List(Of String) = Nothing
        If (Fs_Manager IsNot Nothing AndAlso Fs_Manager.NumberOfSizeTables > 0) Then
            Fs_Names = Fs_Manager.GetAllSizeTableNames()
            Fs_Table = Fs_Manager.GetSizeTable(TableDimName)
        End If

        Return Fs_Table
    End Function

    ''' <summary>
    ''' Contrôle si les lignes sont complétement vide dans le datatable dimension.
    ''' Si tous est Nothing, supprime la ligne dans la table...
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ControlDbNullInData()

        Dim RowCount As Integer = 0
        ' Iterates backwards because Delete on rows still in the Added state removes them from the
        ' collection at once, which would shift later indices in a forward loop.
        For RowIndex As Integer = Me.DataTableDim.Rows.Count - 1 To 0 Step -1
            Dim DataRow = Me.DataTableDim.Rows(RowIndex)
            RowCount = 0
            For ColumnIndex As Integer = 0 To Me.DataTableDim.Columns.Count - 1
                If (DataRow.IsNull(ColumnIndex)) Then
                    RowCount += 1
                End If
            Next
            ' A row is removed only when every column, including any added by SetToDataTableDim,
            ' is DBNull.
            If (RowCount = Me.DataTableDim.Columns.Count) Then
                DataRow.Delete()
            End If
        Next

    End Sub

    Private Shared Function SetToDataTableDim(ByVal FamilySizeTable As FamilySizeTable) As DataTable

        'Step 1: Create a DataTable, adding columns based of FamilySizeTableColumns
        Dim DataTable = New DataTable()

        ' Each size table column becomes one DataTable column, in the same order, so later code
        ' can use the same index for both.
        If (Not FamilySizeTable Is Nothing AndAlso FamilySizeTable.NumberOfColumns > 0) Then

            For ColumnIndex As Integer = 0 To FamilySizeTable.NumberOfColumns - 1 Step 1

                Dim Column As FamilySizeTableColumn = FamilySizeTable.GetColumnHeader(ColumnIndex)
                Dim ColumnName As String = Column.Name & ""
                'Map the column's spec type to a .Net Type
                Dim DotNetType As Type = Nothing
                Dim UnitTypeId As ForgeTypeId = Column.GetUnitTypeId()
                ' Length columns become Double and Number columns become Int32; every other spec
                ' is kept as String.
                Select Case Column.GetSpecTypeId()
                    Case DB.SpecTypeId.Length
                        DotNetType = Type.GetType("System.Double")
                        Exit Select
                    Case DB.SpecTypeId.Number
                        DotNetType = Type.GetType("System.Int32")
                        Exit Select
                    Case Else
                        DotNetType = Type.GetType("System.String")
                        Exit Select
                End Select

                ' A blank header is added as "CodeText". A duplicate header stops the build with
                ' an error box and returns the columns so far with no rows, so the dialog is not
                ' shown.
                If (DataTable.Columns.Contains(ColumnName) = False) Then
                    DataTable.Columns.Add(If(String.IsNullOrEmpty(ColumnName), "CodeText", ColumnName), DotNetType)
                Else
                    System.Windows.MessageBox.Show($"La colonne {ColumnName} existe déjà dans la table des dimensions.{vbCrLf}{vbCrLf}Editez la famille et supprimez la colonne dans la table des dimensions.", "Erreur", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
                    Return DataTable
                End If
            Next
        End If

        'Step 2: Populate datatable with values
        If (Not FamilySizeTable Is Nothing AndAlso FamilySizeTable.NumberOfRows > 0) Then

            For RowIndex As Integer = 0 To FamilySizeTable.NumberOfRows - 1 Step 1

                Dim DataRow As DataRow = DataTable.NewRow()
                Dim WriteRow As Boolean = True

                For ColumnIndex As Integer = 0 To FamilySizeTable.NumberOfColumns - 1

                    ' Cells are read as display strings and parsed with the invariant culture. A
                    ' cell that fails to parse is left as DBNull instead of failing the row.
                    Dim CellValue As String = FamilySizeTable.AsValueString(RowIndex, ColumnIndex).ToString(Globalization.CultureInfo.InvariantCulture())
                    Dim DouValue As Double
                    Dim IntValue As Int32
                    Select Case DataTable.Columns(ColumnIndex).ColumnName
                        ' "Clamp_Type" and "Custom" cells are always parsed as integers, whatever
                        ' type their column was mapped to.
                        Case Is = "Clamp_Type"

                            If (Int32.TryParse(CellValue, System.Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture(), IntValue)) Then
                                DataRow(ColumnIndex) = IntValue
                            End If

                        Case Is = "Custom"

                            If (Int32.TryParse(CellValue, System.Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture(), IntValue)) Then
                                DataRow(ColumnIndex) = IntValue
                            End If

                        Case Else

                            Dim DotNetType = DataTable.Columns(ColumnIndex).DataType
                            If (DotNetType Is Type.GetType("System.String")) Then
                                DataRow(ColumnIndex) = CellValue

                            ElseIf (DotNetType Is Type.GetType("System.Int32")) Then
                                If (Int32.TryParse(CellValue, System.Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture(), IntValue)) Then
                                    DataRow(ColumnIndex) = IntValue
                                End If

                            ElseIf (DotNetType Is Type.GetType("System.Double")) Then
                                If (Double.TryParse(CellValue, System.Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture(), DouValue)) Then
                                    DataRow(ColumnIndex) = DouValue
                                End If
                            End If

                    End Select
                Next

                ' WriteRow is never set to False, so every size table row is added.
                If (WriteRow) Then
                    DataTable.Rows.Add(DataRow)
                End If

            Next
        End If

        ' Every returned table ends with an Int32 "Type_Rac" column. An integer "Type" column is
        ' renamed to it; otherwise a new column is added, and every DBNull in it is set to 0
        ' below.
        If (DataTable.Columns.Contains("Type_Rac") = False And DataTable.Columns.Contains("Type")) Then
            If (DataTable.Columns("Type").DataType = GetType(Int32)) Then
                DataTable.Columns("Type").ColumnName = "Type_Rac"
            Else
                Dim Column = New DataColumn("Type_Rac", GetType(System.Int32))
                DataTable.Columns.Add(Column)
            End If
        ElseIf (DataTable.Columns.Contains("Type_Rac") = False) Then
            DataTable.Columns.Add("Type_Rac", Type.GetType("System.Int32"))
        End If
        For Each Dr As DataRow In DataTable.Rows
            If (Dr("Type_Rac") Is DBNull.Value) Then
                Dr("Type_Rac") = 0
            End If
        Next

        Return DataTable

    End Function

    ''' <summary>
    ''' Splits a header such as "Dia#0.0#" into the name before the first '#' ("Dia") and the format
    ''' from the first to the last '#' inclusive ("#0.0#"). A non-empty value without any '#' makes
    ''' Substring throw.
    ''' </summary>
    Private Shared Function GetHeaderName(ByVal Value As String, ByRef Format As String) As String
        Dim ColumName = String.Empty
        If (Not String.IsNullOrEmpty(Value)) Then
            ColumName = Value.Substring(0, Value.IndexOf("#"c))
            Format = Value.Substring(Value.IndexOf("#"c), Value.LastIndexOf("#"c) - Value.IndexOf("#"c) + 1)
        End If

        Return ColumName
    End Function

    Private Shared Function GetApplicableCategories(ByVal UiDoc As UIDocument) As List(Of Element)

        ' The early return is needed because building a FilteredElementCollector from an empty id
        ' collection throws an ArgumentException.
        Dim Elems As ICollection(Of ElementId) = UiDoc.Selection.GetElementIds
        If (Elems.Count = 0) Then
            Return New List(Of Element)
        End If

        ' Keeps selected pipe accessories whose symbol passes IsClampType. DirectCast throws if a
        ' selected pipe accessory is not a FamilyInstance.
        Dim Selection = New FilteredElementCollector(UiDoc.Document, Elems).OfCategory(BuiltInCategory.OST_PipeAccessory).Where(Function(x) CsChangeDim.IsClampType(DirectCast(x, FamilyInstance).Symbol)).ToList()

        Return Selection.ToList()

    End Function

    ''' <summary>
    ''' A symbol is a clamp when its "Api_Type" text equals "CLAMP", matched case-insensitively
    ''' under Option Compare Text. If the direct lookup fails, the parameters are scanned by
    ''' definition name, where the last match decides.
    ''' </summary>
    Private Shared Function IsClampType(ByVal Fis As FamilySymbol) As Boolean

        Dim F_Symbole = Fis
        Dim Api_Type As Boolean
        Dim Params = Fis.Parameters
        Dim Param = F_Symbole.LookupParameter("Api_Type")
        If (Param IsNot Nothing) Then
            Api_Type = (Param.AsString() = "CLAMP")
        End If
        If (Not Api_Type) Then
            For Each P As Autodesk.Revit.DB.Parameter In Params
                If (P.Definition.Name = "Api_Type") Then
                    Api_Type = (P.AsValueString() = "CLAMP")
                End If
            Next
        End If

        Return Api_Type

    End Function

    ''' <summary>
    ''' Configures the passed dialog with three command links (first, all selected, cancel) with the
    ''' first as default and cancellation disabled, then returns the link the user chose from Show.
    ''' </summary>
    Private Function MessageClampFound(ByRef td As TaskDialog, ByVal MainInstruction As String, ByVal MainContent As String, ByVal ExpandedContent As String) As TaskDialogResult

        With td
            .Id = "{b4e5adb5-aa27-4778-827b-dd6eeb39a1f3}"
            .MainIcon = TaskDialogIcon.TaskDialogIconInformation
            .TitleAutoPrefix = False
            .AllowCancellation = False
            .MainInstruction = MainInstruction
            .MainContent = MainContent
            .ExpandedContent = ExpandedContent
            .FooterText = "Choisissez l'action à exécuter..."
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink1, "Changer la dimension avec le premier dans la selection.")
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink2, "Changer la dimension de tous les colliers sélectionnés...")
            .AddCommandLink(TaskDialogCommandLinkId.CommandLink3, "Tout Annuler...")
            .DefaultButton = TaskDialogResult.CommandLink1
        End With

        'Show the dialog
        Return td.Show()

    End Function

#End Region

End Class
