' Presents the rows of a dimensions DataTable as a filterable dialog list and lets the user pick
' one. The constructor turns each row into an ItemDimFitting in DimCollection, which ItemsView
' wraps; Window_Loaded then preselects the row whose CodeText matches NoArticle and filters by
' TypeRac, so callers must set NoArticle and TypeRac before the window loads. Setting ColumnDimGaz
' clears and rebuilds the list with gas-size labels from the CsLookupDimGaz table. Option Compare
' Text makes every string "=" here case-insensitive, including the CodeText match and the
' property-name check in NotifyPropertyChanged.
Option Compare Text

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Media
Imports Gravity.WIN.Common

Public Class DimFitting
    Inherits Window
    Implements INotifyPropertyChanged

    Sub New(FisDataTableDim As DataTable)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = Me

        ' Ajoutez tout code d'initialisation après InitializeComponent().
        LookupDimGaz = New CsLookupDimGaz
        ' ConvertToGaz queries this table, so it has to be assigned before SetDatas runs below.
        DataTableDimGaz = LookupDimGaz.DimGazDataTable
        DataTableDim = FisDataTableDim
        ' The collection and its view must exist before SetDatas, which adds to DimCollection, and
        ' before any ColumnDimGaz change, which clears it and refreshes ItemsView.
        DimCollection = New ObservableCollection(Of ItemDimFitting)
        ' The default view is shared by every binding to DimCollection, so the filter set on it in
        ' Window_Loaded applies to all of them.
        ItemsView = CollectionViewSource.GetDefaultView(DimCollection)

        ' Charger les données
        SetDatas(False)
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        ' DimSelectedIndex is an index into DimCollection, and it is computed before the TypeRac
        ' filter is applied.
        SetCurrentDiameter()
        ' The filter is only re-run on Refresh, so a later change to TypeRac has no effect until
        ' the view is refreshed, for example by a ColumnDimGaz rebuild.
        ItemsView.Filter = New Predicate(Of Object)(AddressOf FiltrerTypeRac)
        ItemsView.Refresh()

        ' Accédez au ScrollViewer du DataGrid
        Dim gridScrollViewer = GetVisualChild(Of ScrollViewer)(DgDimFitting)
        ' The selected index is passed as the offset value directly.
        gridScrollViewer.ScrollToVerticalOffset(DgDimFitting.SelectedIndex) ' Ajustez cette valeur si nécessaire
    End Sub

    ''' <summary>
    ''' Depth-first search of the visual tree: each child is tested against T and, if it does not
    ''' match, its own subtree is searched before the next sibling, so the first match in that order
    ''' is returned, or Nothing if none exists.
    ''' </summary>
    Private Function GetVisualChild(Of T As Visual)(parent As DependencyObject) As T
        Dim child As T = Nothing
        For i As Integer = 0 To VisualTreeHelper.GetChildrenCount(parent) - 1
            Dim visualChild As Visual = TryCast(VisualTreeHelper.GetChild(parent, i), Visual)
            If visualChild IsNot Nothing Then
                child = TryCast(visualChild, T)
                If child Is Nothing Then
                    child = GetVisualChild(Of T)(visualChild)
                End If
                If child IsNot Nothing Then
                    Exit For
                End If
            End If
        Next
        Return child
    End Function


    Private m_ColumnsVisible As Boolean
    Public Property ColumnsVisible As Boolean
        Get
            Return m_ColumnsVisible
        End Get
        Set(value As Boolean)
            ' Notifies only on a real change, unlike most setters below, which raise
            ' PropertyChanged on every assignment.
            If m_ColumnsVisible <> value Then
                m_ColumnsVisible = value
                NotifyPropertyChanged("ColumnsVisible")
            End If
        End Set
    End Property

    Private m_DimSelectedIndex As Integer
    Public Property DimSelectedIndex As Integer
        Get
            Return m_DimSelectedIndex
        End Get
        Set(value As Integer)
            If m_DimSelectedIndex <> value Then
                m_DimSelectedIndex = value
                NotifyPropertyChanged("DimSelectedIndex")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The six column flags are plain properties without change notification; SetDatas sets a flag
    ''' to True when its column exists in DataTableDim and nothing sets it back to False.
    ''' </summary>
    Public Property Column_d_Visible As Boolean

    Public Property Column_d1_Visible As Boolean

    Public Property Column_d2_Visible As Boolean

    Public Property Column_d3_Visible As Boolean

    Public Property Column_d4_Visible As Boolean

    Public Property Column_d5_Visible As Boolean

    Private m_Diameter As Double
    Public Property Diameter As Double
        Get
            Return m_Diameter
        End Get
        Set(value As Double)
            m_Diameter = value
            NotifyPropertyChanged("Diameter")
        End Set
    End Property

    Private m_PreviewImage As ImageSource
    Public Property PreviewImage As ImageSource
        Get
            Return m_PreviewImage
        End Get
        Set(value As ImageSource)
            m_PreviewImage = value
            NotifyPropertyChanged("PreviewImage")
        End Set
    End Property

    Private m_FamilyName As String
    Public Property FamilyName As String
        Get
            Return m_FamilyName
        End Get
        Set(value As String)
            m_FamilyName = value
            NotifyPropertyChanged("FamilyName")
        End Set
    End Property

    Private m_SymboleName As String
    Public Property SymboleName As String
        Get
            Return m_SymboleName
        End Get
        Set(value As String)
            m_SymboleName = value
            NotifyPropertyChanged("SymboleName")
        End Set
    End Property

    Private m_Code As String
    Public Property Code As String
        Get
            Return m_Code
        End Get
        Set(value As String)
            m_Code = value
            NotifyPropertyChanged("Code")
        End Set
    End Property

    Private m_NoArticle As String
    Public Property NoArticle As String
        Get
            Return m_NoArticle
        End Get
        Set(value As String)
            m_NoArticle = value
            NotifyPropertyChanged("NoArticle")
        End Set
    End Property

    Private m_Description As String
    Public Property Description As String
        Get
            Return m_Description
        End Get
        Set(value As String)
            m_Description = value
            NotifyPropertyChanged("Description")
        End Set
    End Property

    Private m_Model As String
    Public Property Model As String
        Get
            Return m_Model
        End Get
        Set(value As String)
            m_Model = value
            NotifyPropertyChanged("Model")
        End Set
    End Property


    Private m_TypeRac As Integer
    Public Property TypeRac As Integer
        Get
            Return m_TypeRac
        End Get
        Set(value As Integer)
            m_TypeRac = value
            NotifyPropertyChanged("TypeRac")
        End Set
    End Property

    Private m_PartType As String
    Public Property PartType As String
        Get
            Return m_PartType
        End Get
        Set(value As String)
            m_PartType = value
            NotifyPropertyChanged("PartType")
        End Set
    End Property

    Private m_ColumnDimGaz As Boolean
    Public Property ColumnDimGaz As Boolean
        Get
            Return m_ColumnDimGaz
        End Get
        Set(value As Boolean)
            m_ColumnDimGaz = value
            NotifyPropertyChanged("ColumnDimGaz")
        End Set
    End Property


    Private m_LookupDimGaz As CsLookupDimGaz
    Public Property LookupDimGaz As CsLookupDimGaz
        Get
            Return m_LookupDimGaz
        End Get
        Set(value As CsLookupDimGaz)
            m_LookupDimGaz = value
            NotifyPropertyChanged("LookupDimGaz")
        End Set
    End Property

    Private m_DataTableDimGaz As DataTable
    Public Property DataTableDimGaz As DataTable
        Get
            Return m_DataTableDimGaz
        End Get
        Set(value As DataTable)
            m_DataTableDimGaz = value
            NotifyPropertyChanged("DataTableDimGaz")
        End Set
    End Property

    Private m_ItemSelection As ItemDimGaz
    Public Property ItemSelection As ItemDimGaz
        Get
            Return m_ItemSelection
        End Get
        Set(value As ItemDimGaz)
            m_ItemSelection = value
            NotifyPropertyChanged("ItemSelection")
        End Set
    End Property


    Private m_DataTableDim As DataTable
    Public Property DataTableDim As DataTable
        Get
            Return m_DataTableDim
        End Get
        Set(value As DataTable)
            m_DataTableDim = value
            NotifyPropertyChanged("DataTableDim")
        End Set
    End Property

    Private m_ItemsView As ICollectionView
    Public Property ItemsView As ICollectionView
        Get
            Return m_ItemsView
        End Get
        Set(value As ICollectionView)
            m_ItemsView = value
            NotifyPropertyChanged("ItemsView")
        End Set
    End Property

    Private m_DimCollection As ObservableCollection(Of ItemDimFitting)
    Public Property DimCollection As ObservableCollection(Of ItemDimFitting)
        Get
            Return m_DimCollection
        End Get
        Set(value As ObservableCollection(Of ItemDimFitting))
            m_DimCollection = value
            NotifyPropertyChanged("DimCollection")
        End Set
    End Property

    Private m_ItemDimSelected As ItemDimFitting
    Public Property ItemDimSelected As ItemDimFitting
        Get
            Return m_ItemDimSelected
        End Get
        Set(value As ItemDimFitting)
            m_ItemDimSelected = value
            NotifyPropertyChanged("ItemDimSelected")
        End Set
    End Property

    Private Sub NotifyPropertyChanged(ByVal pProperty As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))
        ' Any assignment to ColumnDimGaz, even of the same value, rebuilds the whole list: DimText
        ' switches between millimetre text and gas-size labels. ControlDbNullInData runs again as
        ' part of SetDatas.
        If pProperty = "ColumnDimGaz" Then
            DimCollection.Clear()
            SetDatas(ColumnDimGaz)
            ItemsView.Refresh()
        End If
    End Sub
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub DgDimFitting_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        If ItemDimSelected IsNot Nothing Then
            ' Only a double-click with a selected item closes the dialog with DialogResult True,
            ' so a modal caller can read ItemDimSelected afterwards.
            DialogResult = True
            Me.Close()
        End If
    End Sub

    Private Sub Escape_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        If (e.Key = Key.Escape) Then
            ' Closing without setting DialogResult makes ShowDialog return False.
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every row in which all columns are DbNull, so a fully blank line is not reported as
    ''' a conversion error. Rows with only some null cells stay and fail later in SetDatas.
    ''' </summary>
    Private Sub ControlDbNullInData()
        Dim colDbNullCounter As Integer = 0
        ' Walks backwards so that removing a row does not shift the positions of rows still to be
        ' checked.
        For i = DataTableDim.Rows.Count - 1 To 0 Step -1
            Dim dr As DataRow = DataTableDim.Rows(i)
            colDbNullCounter = 0
            For colIndex As Integer = 0 To DataTableDim.Columns.Count - 1
                If dr.IsNull(colIndex) Then
                    colDbNullCounter += 1
                End If
            Next
            If colDbNullCounter = DataTableDim.Columns.Count Then
                dr.Delete()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds one ItemDimFitting per row of DataTableDim. IsDimGaz picks the DimText style: False
    ''' joins millimetre values, True joins the labels returned by ConvertToGaz. A row that throws,
    ''' for instance on a DbNull d value or a missing CodeText column, is reported in a dialog and
    ''' skipped, and the loop continues with the next row.
    ''' </summary>
    Private Sub SetDatas(IsDimGaz As Boolean)

        ControlDbNullInData()

        For row = 0 To DataTableDim.Rows.Count - 1
            ' Récuperation ligne par ligne
            Dim drEntry As DataRow = DataTableDim.Rows(row)

            Try

                ' Déclarer les variables avant chaque bloc de traitement de données 
                ' pour éviter les problèmes de portée de variable.
                Dim d As Double
                Dim d1 As Double
                Dim d2 As Double
                Dim d3 As Double
                Dim d4 As Double
                Dim d5 As Double
                Dim SingleDimText As String
                Dim MultiDimText As String
                Dim SingleDimList As List(Of String)
                Dim MultiDimList As List(Of String)

                SingleDimText = String.Empty
                SingleDimList = New List(Of String)
                MultiDimText = String.Empty
                MultiDimList = New List(Of String)

                ' Traiter chaque colonne Dim individuellement
                Dim dText As String = String.Empty

                ' Each optional d..d5 column follows the same pattern: a zero value is left out of
                ' the text lists but still stored on the item as 0. A column that exists shows its
                ' grid column even if every value in it is zero.
                If ColumnExists(DataTableDim, "d") Then
                    d = Convert.ToDouble(drEntry("d"))
                    If d = 0 Then
                        dText = ""
                    Else
                        ' Formatted with the current culture, e.g. 25 gives "25mm" and 12.5 gives
                        ' "12.5mm" or "12,5mm" depending on the decimal separator.
                        dText = $"{d}mm"
                        SingleDimList.Add(dText) ' Ajoute la valeur Dim à la liste Dims
                        MultiDimList.Add(ConvertToGaz(d, dText))
                    End If
                    Column_d_Visible = True
                End If

                Dim d1Text As String = String.Empty
                If ColumnExists(DataTableDim, "d1") Then
                    d1 = Convert.ToDouble(drEntry("d1"))
                    If d1 = 0 Then
                        d1Text = ""
                    Else
                        d1Text = $"{d1}mm"
                        SingleDimList.Add(d1Text)
                        MultiDimList.Add(ConvertToGaz(d1, d1Text))
                    End If
                    Column_d1_Visible = True
                End If

                Dim d2Text As String = String.Empty
                If ColumnExists(DataTableDim, "d2") Then
                    d2 = Convert.ToDouble(drEntry("d2"))
                    If d2 = 0 Then
                        d2Text = ""
                    Else
                        d2Text = $"{d2}mm"
                        SingleDimList.Add(d2Text) ' Ajoute la valeur Dim à la liste Dims
                        MultiDimList.Add(ConvertToGaz(d2, d2Text))
                    End If
                    Column_d2_Visible = True
                End If

                Dim d3Text As String = String.Empty
                If ColumnExists(DataTableDim, "d3") Then
                    d3 = Convert.ToDouble(drEntry("d3"))
                    If d3 = 0 Then
                        d3Text = ""
                    Else
                        d3Text = $"{d3}mm"
                        SingleDimList.Add(d3Text) ' Ajoute la valeur Dim à la liste Dims
                        MultiDimList.Add(ConvertToGaz(d3, d3Text))
                    End If
                    Column_d3_Visible = True
                End If

                Dim d4Text As String = String.Empty
                If ColumnExists(DataTableDim, "d4") Then
                    d4 = Convert.ToDouble(drEntry("d4"))
                    If d4 = 0 Then
                        d4Text = ""
                    Else
                        d4Text = $"{d4}mm"
                        SingleDimList.Add(d4Text) ' Ajoute la valeur Dim à la liste Dims
                        MultiDimList.Add(ConvertToGaz(d4, d4Text))
                    End If
                    Column_d4_Visible = True
                End If

                Dim d5Text As String = String.Empty
                If ColumnExists(DataTableDim, "d5") Then
                    d5 = Convert.ToDouble(drEntry("d5"))
                    If d5 = 0 Then
                        d5Text = ""
                    Else
                        d5Text = $"{d5}mm"
                        SingleDimList.Add(d5Text) ' Ajoute la valeur Dim à la liste Dims
                        MultiDimList.Add(ConvertToGaz(d5, d5Text))
                    End If
                    Column_d5_Visible = True
                End If

                Dim codeText As String = Convert.ToString(drEntry("CodeText"))

                ' Construire le texte final pour Dim
                If ColumnExists(DataTableDim, "Dim") Then
                    ' A Dim column overrides the joined text in both modes, so toggling
                    ' ColumnDimGaz then leaves DimText unchanged.
                    SingleDimText = Convert.ToString(drEntry("Dim"))
                    MultiDimText = Convert.ToString(drEntry("Dim"))
                Else
                    ' Example: d=20, d1=0, d2=16 gives "20mm-16mm"; the zero d1 adds no empty
                    ' segment between the dashes.
                    SingleDimText = String.Join("-", SingleDimList) ' Joindre les valeurs Dim avec un tiret
                    MultiDimText = String.Join("-", MultiDimList) ' Joindre les valeurs Dim avec un tiret
                End If

                Dim typeRacValue As Integer = 0
                If ColumnExists(DataTableDim, "Type_Rac") Then
                    ' Without a Type_Rac column every item gets 0, so only a window TypeRac of 0
                    ' lets any item pass FiltrerTypeRac.
                    typeRacValue = Convert.ToInt32(drEntry("Type_Rac"))
                End If

                Dim dn As String = String.Empty
                If ColumnExists(DataTableDim, "DN") Then
                    ' Convert.ToInt32 rounds to the nearest integer, with halves going to the even
                    ' value, e.g. 50 gives "DN 50" and 32.5 gives "DN 32".
                    dn = String.Format("DN {0}", Convert.ToInt32(drEntry("DN")))
                End If

                ' Créer un objet ItemDimFitting avec les valeurs récupérées
                DimCollection.Add(New ItemDimFitting() With {
                    .CodeText = codeText,
                    .DimText = If(IsDimGaz, MultiDimText, SingleDimText),
                    .DN = dn,
                    .TypeRac = typeRacValue,
                    .d = d,
                    .d1 = d1,
                    .d2 = d2,
                    .d3 = d3,
                    .d4 = d4,
                    .d5 = d5
                })

            Catch ex As Exception
                ' Gérer toute exception lors du traitement des données de la ligne
                Dim errorMessageTitle As String = $"Erreur"
                ' Reports a 1-based row number, so the first data row is "ligne: 1".
                Dim errorMessage As String = $"Erreur lors du traitement de la ligne: {row + 1}"
                Dim errorMessageBody As String = ex.Message & vbNewLine & vbNewLine & "La table des dimensions contient une ligne vide" & vbNewLine & "ou une valeur invalide ou DbNull" & vbNewLine & "controlez et corrigez la table des dimensions"
                TaskDialogMessages.TaskDialogErrorMsg(errorMessageTitle, errorMessage, errorMessageBody)
            End Try

        Next row
    End Sub

    Private Sub SetCurrentDiameter()
        ' The CodeText comparison is case-insensitive under Option Compare Text; the first
        ' matching item wins, and with no match the first row is selected.
        If DimCollection.Any(Function(x) x.CodeText = NoArticle) Then
            Dim item As ItemDimFitting = DimCollection.Where(Function(x) x.CodeText = NoArticle).FirstOrDefault
            DimSelectedIndex = DimCollection.IndexOf(item)
        Else
            DimSelectedIndex = 0
        End If
    End Sub

    Private Function ColumnExists(Table As DataTable, columnName As String) As Boolean
        Return Table.Columns.Contains(columnName)
    End Function

    Private Function ConvertToGaz(DimValue As Double, DimText As String) As String
        Dim Result As String
        ' The value is formatted with the current culture inside quotes, e.g. 25 gives the filter
        ' d='25'; DataTable.Select then compares it against the d column of the lookup table.
        Dim exprStr As String = String.Format("d='{0}'", DimValue)
        Dim Row As DataRow = DataTableDimGaz.Select(exprStr).FirstOrDefault
        ' With no matching lookup row, the millimetre text passed in is kept, so unknown sizes
        ' still show as e.g. "25mm".
        If Row Is Nothing Then
            Result = DimText
        Else
            ' The first matching row's Diameter value, as text, becomes the label.
            Result = Row.Item("Diameter").ToString
        End If
        Return Result
    End Function

    ''' <summary>
    ''' View filter: non-ItemDimFitting objects are hidden, and items are kept only when their
    ''' TypeRac equals the window's TypeRac.
    ''' </summary>
    Private Function FiltrerTypeRac(ByVal item As Object) As Boolean
        Dim it As ItemDimFitting = TryCast(item, ItemDimFitting)
        If it Is Nothing Then
            Return False
        Else
            Return it.TypeRac = TypeRac
        End If
    End Function

End Class

''' <summary>
''' One grid row: DimText and DN are display strings built by SetDatas, while d..d5 keep the raw
''' values, 0 for a blank entry or an absent column.
''' </summary>
Public Class ItemDimFitting
    Public Property CodeText As String
    Public Property DimText As String
    Public Property DN As String
    Public Property TypeRac As Integer
    Public Property d As Double
    Public Property d1 As Double
    Public Property d2 As Double
    Public Property d3 As Double
    Public Property d4 As Double
    Public Property d5 As Double
End Class


''' <summary>
''' Being a Freezable, the proxy can pick up the inherited DataContext when declared as a resource,
''' so bindings in elements outside the visual tree, such as DataGrid columns, can reach that value
''' through Data.
''' </summary>
Public Class BindingProxy
    Inherits Freezable

    Public Shared ReadOnly DataProperty As DependencyProperty = _
          DependencyProperty.Register("Data", GetType(Object), GetType(BindingProxy))

    ''' <summary>
    ''' Freezable requires this override to create new instances when the object is cloned or
    ''' frozen.
    ''' </summary>
    Protected Overrides Function CreateInstanceCore() As Freezable
        Return New BindingProxy()
    End Function

    Public Property Data() As Object
        Get
            Return GetValue(DataProperty)
        End Get
        Set(ByVal value As Object)
            SetValue(DataProperty, value)
        End Set
    End Property
End Class
