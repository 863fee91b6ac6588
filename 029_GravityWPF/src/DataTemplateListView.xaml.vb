' A window that is its own DataContext. It fills a collection of symbol records with hard-coded
' samples and shows them through the collection's default view, which is filtered
' case-insensitively by the text box's substring against whichever property the combo box selects.
' The filter predicate is attached once in the constructor, and each text change reruns it through
' Refresh. Property setters raise PropertyChanged so that bindings follow replacements. Two
' buttons set or clear InLineStyle. A preview wheel handler scrolls the viewer itself and swallows
' the event.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Media.Imaging

Namespace Gravity.WPF
Public Class DataTemplateListView
    Inherits Window
    Implements INotifyPropertyChanged
    Private m_InLineStyle As Boolean
    Private m_DataSymbols As ObservableCollection(Of SymbolFamilieItem)
    Private m_FilterPropertiesList As ObservableCollection(Of FilterPropertyItem)

    Public Sub New()
        InitializeComponent()
        ' Bindings resolve against this window. DataSymbols and FilterFormatList are assigned
        ' after this line, and their setters raise PropertyChanged, so bindings pick up the new
        ' collections.
        DataContext = Me
        DataSymbols = New ObservableCollection(Of SymbolFamilieItem)
        ' LoadDatas adds to DataSymbols, so the collection has to exist before it is called.
        LoadDatas()

        ' UserFilter compares the combo box's SelectedValue with these PropertyName strings, so
        ' each one must match one of its Case labels. Description is only display text.
        FilterFormatList = New ObservableCollection(Of FilterPropertyItem) From
                {
                    New FilterPropertyItem() With {.Description = "Nom de la Famille", .PropertyName = "FamilyName"},
                    New FilterPropertyItem() With {.Description = "Nom du Symbole", .PropertyName = "SymbolName"},
                    New FilterPropertyItem() With {.Description = "Fabricant", .PropertyName = "Manufacturer"},
                    New FilterPropertyItem() With {.Description = "Modèle", .PropertyName = "Model"},
                    New FilterPropertyItem() With {.Description = "Description", .PropertyName = "Description"}
                }

        ' The filter is attached to the default view of this particular collection instance. If
        ' DataSymbols is later replaced with a new collection, that collection's view has no
        ' filter until one is attached again.
        DirectCast(CollectionViewSource.GetDefaultView(DataSymbols), CollectionView).Filter = AddressOf UserFilter
    End Sub

    ''' <summary>
    ''' The view calls this predicate once per item. Empty filter text lets every item through.
    ''' </summary>
    Private Function UserFilter(item As Object) As Boolean
        If String.IsNullOrEmpty(TxtFilter.Text) Then
            Return True
        Else

            ' When the text box is not empty, the combo box needs a selection, because ToString is
            ' called on SelectedValue.
            Dim s As String = CbFilterListFormat.SelectedValue.ToString
            ' Under Option Compare Text these Case labels are matched without regard to case, so a
            ' value of "familyname" would also select the first branch.
            Select Case s
                Case "FamilyName"
                    ' This is a case-insensitive substring test. For example, the text "polyfix"
                    ' is found at index 12 in "2.1_COLLIER_POLYFIX", so the item is kept. The
                    ' chosen property must not be Nothing.
                    Return TryCast(item, SymbolFamilieItem).FamilyName.IndexOf(TxtFilter.Text, StringComparison.OrdinalIgnoreCase) >= 0
                Case "SymbolName"
                    Return TryCast(item, SymbolFamilieItem).SymbolName.IndexOf(TxtFilter.Text, StringComparison.OrdinalIgnoreCase) >= 0
                Case "Manufacturer"
                    Return TryCast(item, SymbolFamilieItem).Manufacturer.IndexOf(TxtFilter.Text, StringComparison.OrdinalIgnoreCase) >= 0
                Case "Model"
                    Return TryCast(item, SymbolFamilieItem).Model.IndexOf(TxtFilter.Text, StringComparison.OrdinalIgnoreCase) >= 0
                Case "Description"
                    Return TryCast(item, SymbolFamilieItem).Description.IndexOf(TxtFilter.Text, StringComparison.OrdinalIgnoreCase) >= 0
                ' A property key with no matching branch hides every item while text is entered.
                Case Else
                    Return False
            End Select

        End If
    End Function

    Private Sub TxtFilter_TextChanged(sender As Object, e As TextChangedEventArgs)
        ' Refresh runs UserFilter over every item again. This is the same view the constructor
        ' filtered only when the list's ItemsSource is DataSymbols.
        CollectionViewSource.GetDefaultView(ListViewSymbol.ItemsSource).Refresh()
    End Sub

    ''' <summary>
    ''' Set to True or False by the two buttons. Each assignment notifies bindings, even when the
    ''' value does not change.
    ''' </summary>
    Public Property InLineStyle() As Boolean
        Get
            Return m_InLineStyle
        End Get
        Set(ByVal value As Boolean)
            m_InLineStyle = value
            NotifyPropertyChanged("InLineStyle")
        End Set
    End Property

    Public Property DataSymbols() As ObservableCollection(Of SymbolFamilieItem)
        Get
            Return m_DataSymbols
        End Get
        Set(ByVal value As ObservableCollection(Of SymbolFamilieItem))
            m_DataSymbols = value
            NotifyPropertyChanged("DataSymbols")
        End Set
    End Property


    Public Property FilterFormatList() As ObservableCollection(Of FilterPropertyItem)
        Get
            Return m_FilterPropertiesList
        End Get
        Set(ByVal value As ObservableCollection(Of FilterPropertyItem))
            m_FilterPropertiesList = value
            NotifyPropertyChanged("FilterFormatList")
        End Set
    End Property

    ''' <summary>
    ''' Sample records built in code. They all load the same packed image resource. The third and
    ''' fifth entries hold identical values but are separate objects, so both are listed.
    ''' </summary>
    Private Sub LoadDatas()
        Dim S As SymbolFamilieItem
        S = New SymbolFamilieItem
        S.FamilyName = "2.1_COLLIER_POLYFIX"
        S.SymbolName = "01 isolé, rivet 1/2"" - 3/4"", 10-234mm"
        S.Model = "Promatisé"
        S.Description = "Collier POLYFIX, Promatisé, sans manchon rivé, isolation EPDM 9mm"
        S.Manufacturer = "Contoso"
        S.ImageData = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/Clamp.png"))
        DataSymbols.Add(S)

        S = New SymbolFamilieItem
        S.FamilyName = "2.1_COLLIER_POLYFIX"
        S.SymbolName = "04 isolé HT,manchon 1/2""-3/4"", 10-87mm,112-118mm,139-145mm,165-170mm,215-220mm"
        S.Model = "Promatisé"
        S.Description = "Collier POLYFIX avec manchon, haute température, Promatisé, isolation SILICONE ROUGE (180°) 9mm"
        S.Manufacturer = "Contoso"
        S.ImageData = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/Clamp.png"))
        DataSymbols.Add(S)

        S = New SymbolFamilieItem
        S.FamilyName = "2.1 COLLIER POLYFIX PLQ"
        S.SymbolName = "01 isolé, rivet 1/2"" - 3/4"", 10-234mm"
        S.Model = "Promatisé"
        S.Description = "Isolé, plaque de base 2 trous 6050"
        S.Manufacturer = "Contoso"
        S.ImageData = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/Clamp.png"))
        DataSymbols.Add(S)

        S = New SymbolFamilieItem
        S.FamilyName = "2.1 COLLIER POLYFIX PLQ"
        S.SymbolName = "04 isolé HT,manchon 1/2""-3/4"", 10-87mm,112-118mm,139-145mm,165-170mm,215-220mm"
        S.Model = "Zingé au feu"
        S.Description = "Collier POLYFIX avec manchon, haute température, Promatisé, isolation SILICONE ROUGE (180°) 9mm"
        S.Manufacturer = "Contoso"
        S.ImageData = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/Clamp.png"))
        DataSymbols.Add(S)

        S = New SymbolFamilieItem
        S.FamilyName = "2.1 COLLIER POLYFIX PLQ"
        S.SymbolName = "01 isolé, rivet 1/2"" - 3/4"", 10-234mm"
        S.Model = "Promatisé"
        S.Description = "Isolé, plaque de base 2 trous 6050"
        S.Manufacturer = "Contoso"
        S.ImageData = New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF.Shared;component/Images Categorie/Clamp.png"))
        DataSymbols.Add(S)
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' The name passed in must match the property name exactly, or bound targets will not refresh.
    ''' </summary>
    Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private Sub ListView_MouseMove(sender As Object, e As MouseEventArgs)
    End Sub

    ''' <summary>
    ''' The offset moves by the raw wheel Delta. For example, one notch toward the user, with Delta
    ''' -120 at offset 100, targets 220, and the viewer jumps to the bottom if 220 would pass
    ''' ExtentHeight minus ViewportHeight. A positive Delta scrolls upward by the same amount.
    ''' </summary>
    Private Sub ScrollViewer_PreviewMouseWheel(sender As Object, e As MouseWheelEventArgs)
        Dim scroll = DirectCast(sender, ScrollViewer)
        If e.Delta < 0 Then
            If scroll.VerticalOffset - e.Delta <= scroll.ExtentHeight - scroll.ViewportHeight Then
                scroll.ScrollToVerticalOffset(scroll.VerticalOffset - e.Delta)
            Else
                scroll.ScrollToBottom()
            End If
        Else
            If scroll.VerticalOffset + e.Delta > 0 Then
                scroll.ScrollToVerticalOffset(scroll.VerticalOffset - e.Delta)
            Else
                scroll.ScrollToTop()
            End If
        End If
        ' Marking the event handled stops the viewer's own wheel scrolling, so the offset does not
        ' move twice.
        e.Handled = True
    End Sub

    Private Sub Button_Click(sender As Object, e As RoutedEventArgs)
        InLineStyle = True
    End Sub

    Private Sub Button_Click_1(sender As Object, e As RoutedEventArgs)
        InLineStyle = False
    End Sub

    Private Sub CbFilterListFormat_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)

    End Sub

    Private Sub TextBoxFilter_TextChanged(sender As Object, e As TextChangedEventArgs)

    End Sub

    Private Sub myButton_Click(sender As Object, e As RoutedEventArgs)

    End Sub

End Class


''' <summary>
''' A plain record that the list shows. UserFilter reads its five string properties, and TryCast
''' yields Nothing for items of any other type.
''' </summary>
Public Class SymbolFamilieItem
    Public Property SymbolName() As String
    Public Property FamilyName() As String
    Public Property Description() As String
    Public Property Manufacturer() As String
    Public Property Model() As String
    Public Property ImageData As BitmapImage
End Class

''' <summary>
''' Pairs the text shown in the combo box with the property key that UserFilter switches on.
''' </summary>
Public Class FilterPropertyItem
    Public Property Description() As String
    Public Property PropertyName() As String
End Class


End Namespace
