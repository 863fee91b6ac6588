Option Compare Text
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Namespace Global.Gravity.WPF
	Partial Public Class ListFamiliesClamps
		Inherits Window
		Implements INotifyPropertyChanged

#Region "Variables"

		''' <summary>
		''' Pour stocker la tête de colonne sur laquelle on trie
		''' </summary>
		Private listViewSortCol As GridViewColumnHeader = Nothing

		''' <summary>
		''' Le trieur, le vrai !
		''' </summary>
		Private listViewSortAdorner As SortAdorner = Nothing

		Private m_Status As String
		Private m_ColumnWidth As Integer
		Private m_ImageHeight As Integer

		Private m_PathFiles As String

		Private m_CollFamilyItem As ObservableCollection(Of FamilyClampItem)
		Private m_ItemFamilyCount As Integer

		Private m_CollSymbolItem As ObservableCollection(Of SymbolClampItem)
		Private m_ItemSymbolCount As Integer

#End Region

#Region "Constructeur"
		''' <summary>
		''' Constructeur
		''' </summary>
		Public Sub New()

			' Cet appel est requis par le concepteur.
			InitializeComponent()

			' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

			' Ajouter une connexion
			DataContext = Me
		End Sub
#End Region

#Region "Propriétés"
		Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
		Protected Sub NotifyPropertyChanged(propertyName As String)
			RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
		End Sub

		''' <summary>
		''' Nothing when no row is selected. OK does not require a selection.
		''' </summary>
		Public ReadOnly Property SelectedItemFamily() As FamilyClampItem
			Get
				Return LwFamilies.SelectedItem
			End Get
		End Property

		Public ReadOnly Property SelectedItemSymbol() As SymbolClampItem
			Get
				Return LwSymboles.SelectedItem
			End Get
		End Property

		Public Property Status() As String
			Get
				Return m_Status
			End Get
			Set(value As String)
				m_Status = value
				NotifyPropertyChanged("Status")
			End Set
		End Property

		Public Property ColumnWidth() As Integer
			Get
				Return m_ColumnWidth
			End Get
			Set(value As Integer)
				m_ColumnWidth = value
				NotifyPropertyChanged("ColumnWidth")
			End Set
		End Property

		Public Property ImageHeight() As Integer
			Get
				Return m_ImageHeight
			End Get
			Set(value As Integer)
				m_ImageHeight = value
				NotifyPropertyChanged("ImageHeight")
			End Set
		End Property

		Public Property PathFiles() As String
			Get
				Return m_PathFiles
			End Get
			Set(value As String)
				m_PathFiles = value
			End Set
		End Property


		Public Property CollFamilyItem() As ObservableCollection(Of FamilyClampItem)
			Get
				Return m_CollFamilyItem
			End Get
			Set(value As ObservableCollection(Of FamilyClampItem))
				m_CollFamilyItem = value
				NotifyPropertyChanged("CollFamilyItem")
			End Set
		End Property

		Public Property ItemFamilyCount() As Integer
			Get
				Return m_ItemFamilyCount
			End Get
			Set(value As Integer)
				m_ItemFamilyCount = value
				NotifyPropertyChanged("ItemFamilyCount")
			End Set
		End Property

		Public Property CollSymbolItem() As ObservableCollection(Of SymbolClampItem)
			Get
				Return m_CollSymbolItem
			End Get
			Set(value As ObservableCollection(Of SymbolClampItem))
				m_CollSymbolItem = value
				NotifyPropertyChanged("CollSymbolItem")
			End Set
		End Property

		Public Property ItemSymbolCount() As Integer
			Get
				Return m_ItemSymbolCount
			End Get
			Set(value As Integer)
				m_ItemSymbolCount = value
				NotifyPropertyChanged("ItemSymbolCount")
			End Set
		End Property


#End Region

#Region "Evènements"
		Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
			Me.Title = "Liste des familles de colliers"
			Me.Status = "Sélectionnez la famille et le symbole dans les listes..."
			Me.ImageHeight = 64

			' A caller may fill the collections before showing the window. They are created empty
			' only when still Nothing.
			If CollFamilyItem Is Nothing Then
				CollFamilyItem = New ObservableCollection(Of FamilyClampItem)()
			End If
			If CollSymbolItem Is Nothing Then
				CollSymbolItem = New ObservableCollection(Of SymbolClampItem)()
			End If

			' The filter sits on the default view of the collection bound at this point, so both
			' collections must exist first. A collection assigned after loading has its own view
			' and gets no filter.
			CollectionViewSource.GetDefaultView(LwSymboles.ItemsSource).Filter = AddressOf UserFilter
		End Sub
		''' <summary>
		''' Symbols are shown only while a family is selected, and only those whose IdFamily matches
		''' it. Every item must be a SymbolClampItem.
		''' </summary>
		Private Function UserFilter(item As Object) As Boolean
			If LwFamilies.SelectedValue Is Nothing Then
				Return False
			Else
				Return (TryCast(item, SymbolClampItem).IdFamily = TryCast(LwFamilies.SelectedValue, FamilyClampItem).IdFamily)
			End If
		End Function

#Region "Evènements pour dimensionner les colonnes"
		Private Sub ListView_SizeChanged(sender As Object, e As SizeChangedEventArgs)
			UpdateColumnsWidth(TryCast(sender, ListView))
		End Sub

		Private Sub ListView_Loaded(sender As Object, e As RoutedEventArgs)
			UpdateColumnsWidth(TryCast(sender, ListView))
		End Sub
		''' <summary>
		''' Gives the last column whatever width the other columns leave, less 10. For example, a
		''' 450 wide list whose first column is 120 gives the last column 450 - 120 - 10 = 320. A
		''' single-column list gives its only column the full width less 10.
		''' </summary>
		Private Sub UpdateColumnsWidth(listView As ListView)
			' On trouve l'index de la dernière colonne
			Dim lastColumnIndex As Integer = TryCast(listView.View, GridView).Columns.Count - 1

			If listView.ActualWidth = Double.NaN Then
				listView.Measure(New Size(Double.PositiveInfinity, Double.PositiveInfinity))
			End If

			' On récupère la largeur à partager entre les colonnes
			Dim width As Double = listView.ActualWidth

			' Pour chaque colonnes
			For i As Integer = 0 To TryCast(listView.View, GridView).Columns.Count - 1
				If i <> lastColumnIndex Then
					width -= TryCast(listView.View, GridView).Columns(i).ActualWidth
				End If
			Next

			' On donne la largeur restante à la dernière colonne
			TryCast(listView.View, GridView).Columns(lastColumnIndex).Width = If(width >= 10, width - 10, 0)

		End Sub

#End Region

		''' <summary>
		''' This also handles LwSymboles selection. The symbol view is refreshed on every selection,
		''' and the status follows the symbol choice. With no family selected the status is left
		''' unchanged.
		''' </summary>
		Private Sub LwFamilies_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
			Dim view As ICollectionView = CollectionViewSource.GetDefaultView(LwSymboles.ItemsSource)
			view.Refresh()

			If LwFamilies.SelectedItems.Count > 0 And LwSymboles.SelectedItems.Count = 0 Then
				Me.Status = "Sélectionnez un type de collier dans la liste"
			ElseIf LwFamilies.SelectedItems.Count > 0 And LwSymboles.SelectedItems.Count > 0 Then
				Me.Status = String.Format("Vous avez sélectioné le Type : {0}", TryCast(LwSymboles.SelectedValue, SymbolClampItem).FamilySymbolName)
			End If
		End Sub

		''' <summary>
		''' Both lists share one sort column and one arrow, so only one arrow shows at a time. The
		''' header Tag must hold the item property name to sort on.
		''' </summary>
		Private Sub LwFamiliesColumnHeader_Click(sender As Object, e As RoutedEventArgs)
			Dim column As GridViewColumnHeader = TryCast(sender, GridViewColumnHeader)
			Dim field As String = column.Tag.ToString

			' On supprime le trieur de la tête de colonne précédente s'il y en a une
			If listViewSortCol IsNot Nothing Then
				AdornerLayer.GetAdornerLayer(listViewSortCol).Remove(listViewSortAdorner)
				LwFamilies.Items.SortDescriptions.Clear()
			End If

			' On sauvegarde quelques infos dans des champs privés
			Dim newDir As ListSortDirection = ListSortDirection.Ascending

			' Si on trie une colonne 2 fois de suite, on inverse l'ordre de tri.
			If listViewSortCol Is column AndAlso listViewSortAdorner.Direction = newDir Then
				newDir = ListSortDirection.Descending
			End If
			listViewSortCol = column
			listViewSortAdorner = New SortAdorner(listViewSortCol, newDir)

			' On place le trieur dans la tête de colonne
			AdornerLayer.GetAdornerLayer(listViewSortCol).Add(listViewSortAdorner)

			' On met à jour le tri de la CollectionView
			LwFamilies.Items.SortDescriptions.Add(New SortDescription(field, newDir))
		End Sub

		''' <summary>
		''' The header Tag must hold a SymbolClampItem property name. It shares the sort fields with
		''' the family list.
		''' </summary>
		Private Sub LwSymbolesColumnHeader_Click(sender As Object, e As RoutedEventArgs)
			Dim column As GridViewColumnHeader = TryCast(sender, GridViewColumnHeader)
			Dim field As String = column.Tag.ToString

			' On supprime le trieur de la tête de colonne précédente s'il y en a une
			If listViewSortCol IsNot Nothing Then
				AdornerLayer.GetAdornerLayer(listViewSortCol).Remove(listViewSortAdorner)
				LwSymboles.Items.SortDescriptions.Clear()
			End If

			' On sauvegarde quelques infos dans des champs privés
			Dim newDir As ListSortDirection = ListSortDirection.Ascending

			' Si on trie une colonne 2 fois de suite, on inverse l'ordre de tri.
			If listViewSortCol Is column AndAlso listViewSortAdorner.Direction = newDir Then
				newDir = ListSortDirection.Descending
			End If
			listViewSortCol = column
			listViewSortAdorner = New SortAdorner(listViewSortCol, newDir)

			' On place le trieur dans la tête de colonne
			AdornerLayer.GetAdornerLayer(listViewSortCol).Add(listViewSortAdorner)

			' On met à jour le tri de la CollectionView
			LwSymboles.Items.SortDescriptions.Add(New SortDescription(field, newDir))
		End Sub

		Private Sub CheckBox_Click(sender As Object, e As RoutedEventArgs)
			Dim objCheck As CheckBox = DirectCast(sender, CheckBox)

			For i As Integer = 0 To TryCast(LwFamilies.View, GridView).Columns.Count - 1
				Dim col = TryCast(LwFamilies.View, GridView).Columns(i)
				Dim colName As String
				If TypeOf col.Header Is GridViewColumnHeader Then
					colName = TryCast(col.Header, GridViewColumnHeader).Content.ToString()
				Else
					colName = col.Header.ToString()
				End If

				' Columns are matched by header text. With Option Compare Text the match ignores
				' case. A width of 0 hides the column.
				Select Case colName
					Case "Format"
						' IsChecked is Nullable(Of Boolean). An indeterminate state counts as
						' False and hides the column.
						If objCheck.IsChecked Then
							col.Width = 75.0
						Else
							col.Width = 0.0
						End If
					Case "Auteur"
						If objCheck.IsChecked Then
							col.Width = 150.0
						Else
							col.Width = 0.0
						End If
				End Select

			Next
		End Sub

		Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
			Me.DialogResult = True
			Me.Close()
		End Sub

		''' <summary>
		''' DialogResult is left unset, so ShowDialog returns False. The Cancel button's IsCancel
		''' gives Escape the same result.
		''' </summary>
		Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
			Me.Close()
		End Sub
#End Region

	End Class

	''' <summary>
	''' IdFamily is the key that SymbolClampItem.IdFamily is matched against in the filter.
	''' </summary>
	Public Class FamilyClampItem
		Public Property IdFamily() As Long
		Public Property FamilyName() As String
		Public Property Thumbnail() As BitmapImage
	End Class

	Public Class SymbolClampItem
		Public Property IdFamily() As Long
		Public Property IdFamilySymbol() As Long
		Public Property FamilySymbolName() As String
		Public Property Model() As String
		Public Property Description() As String
	End Class

	Public Class SortClampAdorner
		Inherits Adorner
#Region "Declarations"
		Public Property Direction() As ListSortDirection

		''' <summary>
		''' The arrow is 7 wide and 4 tall. Ascending points up and descending points down.
		''' </summary>
		Private Shared ReadOnly ascGeometry As Geometry = Geometry.Parse("M 0 4 L 3.5 0 L 7 4 Z")
		Private Shared ReadOnly descGeometry As Geometry = Geometry.Parse("M 0 0 L 3.5 4 L 7 0 Z")
#End Region

#Region "Constructor"
		Public Sub New(element As UIElement, dir As ListSortDirection)
			MyBase.New(element)
			Me.Direction = dir
		End Sub
#End Region

		Protected Overrides Sub OnRender(drawingContext As DrawingContext)
			MyBase.OnRender(drawingContext)

			' Headers narrower than 20 get no arrow, since the arrow needs 15 at the right edge.
			If Me.AdornedElement.RenderSize.Width < 20 Then
				Return
			End If

			' On change l'origine du dessin (0, 0) au point de coordonnées (ActualWidth - 15, (ActualHeight - 5) / 2).
			' Cette méthode signifie que dans tous les cas, on disposera de 15 pixels à droite, et la moitié de 5 pixels verticalement
			' pour dessiner notre flêche sans avoir à reprendre les calculs de placement quelque soit la taille de la colonne.
			Dim transform As New TranslateTransform(Me.AdornedElement.RenderSize.Width - 15, (Me.AdornedElement.RenderSize.Height - 5) / 2)
			' For a 100 x 24 header the origin moves to (85, 9.5). The Pop below must pair with
			' this push.
			drawingContext.PushTransform(transform)

			Dim geometry As Geometry = ascGeometry

			' Si le tri est descendant, on prend la flêche descendante
			If Me.Direction = ListSortDirection.Descending Then
				geometry = descGeometry
			End If

			' On dessine
			drawingContext.DrawGeometry(Brushes.Black, Nothing, geometry)

			' On revient au dessin originel
			drawingContext.Pop()
		End Sub
	End Class

End Namespace
