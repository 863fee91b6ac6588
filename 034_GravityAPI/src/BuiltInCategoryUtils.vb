' Builds a fixed default list of Revit built-in categories, wraps each one in a checkable item
' collection for binding to a grid, and turns the user's checked items back into a category list.
' The constructor fills the list first and then the collection, because the collection is built
' from the list. GetCategoryFilter reads only the collection and falls back to the default list
' when nothing is checked. The comparer classes let callers deduplicate items by category, by
' name, by checked state or by all three, or sort them by name.
Option Compare Text
Imports Autodesk.Revit.DB
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports System.Collections.Specialized
Public Class BuiltInCategoryUtils
    ''' <summary>
    ''' Source list that InitCollectionBuiltInCategoryFilter turns into items; later edits to it do
    ''' not reach the collection until that method runs again.
    ''' </summary>
    Private m_ListBuiltInCategory As List(Of BuiltInCategory)
    ''' <summary>
    ''' Each call to InitCollectionBuiltInCategoryFilter replaces this instance, so a reference
    ''' taken earlier keeps pointing at the old collection.
    ''' </summary>
    Private m_CollectionBuiltInCategory As ObservableCollection(Of BuiltInCategoryItem)
    ' Property Dans la fenêtre Drag and Drop
    ' Liste des Category du filtre
    Public Property ListBuiltInCategory As List(Of BuiltInCategory)
        Get
            ' Liste de Filtre de Catégories 
            Return m_ListBuiltInCategory
        End Get
        Set(ByVal value As List(Of BuiltInCategory))
            m_ListBuiltInCategory = value
        End Set
    End Property
    ' Collection utilisé en binding avec grid datagrid ...
    Public Property CollectionBuiltInCategory As ObservableCollection(Of BuiltInCategoryItem)
        Get
            Return m_CollectionBuiltInCategory
        End Get
        Set(ByVal value As ObservableCollection(Of BuiltInCategoryItem))
            m_CollectionBuiltInCategory = value
        End Set
    End Property

    ''' <summary>
    ''' The list is set before the collection is built, since the collection is filled from it.
    ''' </summary>
    Public Sub New()
        ' Init liste
        ListBuiltInCategory = InitListBuiltInCategoryFilter()
        ' Init collection
        InitCollectionBuiltInCategoryFilter()
    End Sub

    ' Init la liste qui contient les Categories utilisés
    Public Function InitListBuiltInCategoryFilter() As List(Of BuiltInCategory)
        ' Returns a new list of nine categories on every call, so callers may change the result
        ' without touching the defaults; one entry is given by its numeric value cast to the enum.
        Return New List(Of BuiltInCategory) From {BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_SpecialityEquipment, BuiltInCategory.OST_MechanicalEquipment, BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_DuctTerminal, CType(-2008234, BuiltInCategory), BuiltInCategory.OST_PlumbingFixtures}
    End Function
    ' A partir de la Liste List(Of BuiltInCategory) créer (Init) la collection d'objets BuiltInCategoryItem
    Public Function InitCollectionBuiltInCategoryFilter() As ObservableCollection(Of BuiltInCategoryItem)
        ' A fresh collection is created and the change handler attached on every call.
        CollectionBuiltInCategory = New ObservableCollection(Of BuiltInCategoryItem)
        AddHandler CollectionBuiltInCategory.CollectionChanged, AddressOf Collection_CollectionChanged
        ' If a caller set the list to Nothing, the defaults are restored instead of failing in the
        ' loop below.
        If ListBuiltInCategory Is Nothing Then
            ' Init Liste par default
            ListBuiltInCategory = InitListBuiltInCategoryFilter()
        End If

        For Each BIC As BuiltInCategory In ListBuiltInCategory
            ' The enum member name, for example "OST_PipeFitting" for
            ' BuiltInCategory.OST_PipeFitting.
            Dim Name As String = System.Enum.GetName(GetType(BuiltInCategory), BIC)
            ' Revit's user-visible label for the category, shown to the user beside the name.
            Dim Description As String = LabelUtils.GetLabelFor(BIC)
            ' Every item starts unchecked, so until the user checks something GetCategoryFilter
            ' returns the full default list.
            CollectionBuiltInCategory.Add(New BuiltInCategoryItem(Category:=BIC, Name:=Name, Description:=Description, IsChecked:=False))
        Next
        Return CollectionBuiltInCategory
    End Function

    ' From Collection return List
    Public Function GetCategoryFilter() As List(Of BuiltInCategory)
        ' Vérifier si il existe des items checked

        Dim exist As Boolean
        ' Return list
        Dim listBic As List(Of BuiltInCategory)

        ' After this and the loop below, exist is True only when at least one item in the
        ' collection is checked.
        Dim setIsChecked As New HashSet(Of Boolean)(From x In CollectionBuiltInCategory Select x.IsChecked)
        For Each LB As BuiltInCategoryItem In From x In CollectionBuiltInCategory Where setIsChecked.Contains(x.IsChecked)
            If LB.IsChecked Then
                exist = True
            End If
        Next

        ' Example: with OST_PipeFitting and OST_DuctTerminal checked, the result holds those two
        ' in collection order; with nothing checked, or an empty collection, it is the nine-entry
        ' default list.
        If exist Then
            listBic = New List(Of BuiltInCategory)
            ' Il existe un Filtre Set, on alimente la Liste depuis la Collection
            For Each LB As BuiltInCategoryItem In CollectionBuiltInCategory
                If LB.IsChecked Then
                    listBic.Add(LB.Category)
                End If

            Next
        Else
            ' pas de Filtre coché 
            ' -> init par défault
            listBic = InitListBuiltInCategoryFilter()
        End If
        ' Return List(Of BuiltInCategory)
        Return listBic
    End Function
    ' Gérer les souscriptions NotifyCollectionChangedEventArgs
    Private Sub Collection_CollectionChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)

    End Sub

End Class
''' <summary>
''' One grid row: a category, its enum name, its Revit label and whether the user selected it.
''' </summary>
Public Class BuiltInCategoryItem
    Private _Name As String
    Private _Description As String
    Private _Category As BuiltInCategory
    Private _IsChecked As Boolean
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

    Public Property Category() As BuiltInCategory
        Get
            Return _Category
        End Get
        Set(ByVal value As BuiltInCategory)
            _Category = value
        End Set
    End Property

    Public Property IsChecked() As Boolean
        Get
            Return _IsChecked
        End Get
        Set(ByVal value As Boolean)
            _IsChecked = value
        End Set
    End Property


    ''' <summary>
    ''' The final checked state is the IsChecked argument, False when omitted.
    ''' </summary>
    Public Sub New(ByVal Category As BuiltInCategory, ByVal Name As String, ByVal Description As String, Optional ByVal IsChecked As Boolean = False)
        Me.IsChecked = True
        Me.Name = Name
        Me.Description = Description
        Me.Category = Category
        Me.IsChecked = IsChecked
    End Sub
End Class

''' <summary>
''' Items are equal when their categories match, whatever their names or checked states; with
''' Distinct this drops repeated categories.
''' </summary>
Public Class BuiltInCategoryItemComparer
    Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem)
    Public Overloads Function Equals(ByVal x As BuiltInCategoryItem, ByVal y As BuiltInCategoryItem) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).Equals
        ' Both arguments must be non-Nothing, since each one is dereferenced.
        Return x.Category = y.Category
    End Function
    Public Overloads Function GetHashCode(ByVal obj As BuiltInCategoryItem) As Integer Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).GetHashCode
        Return obj.Category.GetHashCode
    End Function
End Class

''' <summary>
''' Items are equal when their names match case-insensitively under the current culture.
''' </summary>
Public Class BuiltInCategoryItemNameComparer
    Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem)

    Public Overloads Function Equals(ByVal x As BuiltInCategoryItem, ByVal y As BuiltInCategoryItem) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).Equals
        ' This is a case-insensitive comparison.
        Return String.Equals(x.Name, y.Name, System.StringComparison.CurrentCultureIgnoreCase)
    End Function

    Public Overloads Function GetHashCode(ByVal obj As BuiltInCategoryItem) As Integer Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).GetHashCode
        ' Hashes with the same culture and case rule as Equals, so items that compare equal get
        ' equal hashes.
        Return System.StringComparer.CurrentCultureIgnoreCase.GetHashCode(obj.Name)
    End Function
End Class
''' <summary>
''' Splits items into two equality classes, checked and unchecked.
''' </summary>
Public Class BuiltInCategoryItemIsCheckedComparer
    Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem)
    Public Overloads Function Equals(x As BuiltInCategoryItem, y As BuiltInCategoryItem) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).Equals
        Return x.IsChecked = y.IsChecked
    End Function

    Public Overloads Function GetHashCode(obj As BuiltInCategoryItem) As Integer Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).GetHashCode
        Return obj.IsChecked.GetHashCode()
    End Function
End Class
''' <summary>
''' Items are equal only when name (case-insensitive), category and checked state all match.
''' </summary>
Public Class BuiltInCategoryItemAllComparer
    Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem)
    Public Overloads Function Equals(ByVal x As BuiltInCategoryItem, ByVal y As BuiltInCategoryItem) As Boolean Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).Equals
        Return (String.Equals(x.Name, y.Name, System.StringComparison.CurrentCultureIgnoreCase) AndAlso x.Category = y.Category AndAlso x.IsChecked = y.IsChecked)
    End Function

    Public Overloads Function GetHashCode(obj As BuiltInCategoryItem) As Integer Implements System.Collections.Generic.IEqualityComparer(Of BuiltInCategoryItem).GetHashCode
        ' XOR of the three part hashes, each computed with the same rule Equals uses for that
        ' part, so equal items hash alike.
        Return System.StringComparer.CurrentCultureIgnoreCase.GetHashCode(obj.Name) Xor obj.Category.GetHashCode() Xor obj.IsChecked.GetHashCode()
    End Function
End Class
Public Class BuiltInCategoryItemNameComparerAsc
    Implements IComparer(Of BuiltInCategoryItem)

    Public Function Compare(x As BuiltInCategoryItem, y As BuiltInCategoryItem) As Integer Implements System.Collections.Generic.IComparer(Of BuiltInCategoryItem).Compare
        ' Culture-sensitive and case-sensitive ordering by Name; a Nothing name sorts before any
        ' string.
        Return String.Compare(x.Name, y.Name)
    End Function
End Class
