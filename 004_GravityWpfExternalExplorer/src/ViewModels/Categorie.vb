' Holds one category node for data binding, between a Classification and its SousCategorie
' children, and raises PropertyChanged only when a setter sees a new value. The constructor keeps
' the caller's SousCategorie collection and subscribes to UpdateNeeded on each child. When a child
' raises UpdateNeeded, a CreateItem request appends a placeholder sibling and subscribes to it,
' and a DeleteItem request removes the sender. Every request, whichever action it carries, is then
' passed on through DataChanged. Under Option Compare Text, the setters that use <> treat values
' that differ only in case as equal.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace ViewModels

    Public Class Categorie
        Inherits DelegateCommandModelBase
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised after a child's UpdateNeeded has been handled, with the child as sender and its
        ''' original arguments, so a listener already sees the changed collection.
        ''' </summary>
        Public Event DataChanged(Sender As Object, e As UpdateNeededEventArgs)

        ''' <summary>
        ''' SousCategories must not be Nothing, because the loop below walks it. The collection is
        ''' stored by reference, so changes made through either the caller's variable or this
        ''' property show in both. IsSelected and IsExpanded always start False.
        ''' </summary>
        Public Sub New(ByVal CategorieName As String, ByVal CFC As String, ByVal Description As String, ByVal IconName As String, ByVal Parent As String, NodePath As String, ByVal SousCategories As ObservableCollection(Of SousCategorie))
            Me._CategorieName = CategorieName
            Me._CFC = CFC
            Me._Description = Description
            Me._Icon = IconName
            Me._SousCategories = SousCategories
            Me._Parent = Parent
            Me._NodePath = NodePath
            Me._IsSelected = False
            Me._IsExpanded = False

            ' Only the children present at construction are subscribed here. Items added to the
            ' collection from outside later get no handler; only those created in
            ' SousCategorie_UpdateNeeded are wired afterwards.
            For Each s As SousCategorie In SousCategories
                AddHandler s.UpdateNeeded, AddressOf SousCategorie_UpdateNeeded
            Next
        End Sub

        ''' <summary>
        ''' The constructor always overwrites this initializer with its argument.
        ''' </summary>
        Private _SousCategories As ObservableCollection(Of SousCategorie) = New ObservableCollection(Of SousCategorie)

        Public Property SousCategories() As ObservableCollection(Of SousCategorie)
            Get
                Return Me._SousCategories
            End Get
            Set(ByVal Value As ObservableCollection(Of SousCategorie))
                ' Reference test: assigning the same collection again does not notify. The items
                ' of a newly assigned collection are not subscribed to UpdateNeeded.
                If (Me._SousCategories IsNot Value) Then
                    Me._SousCategories = Value
                    OnPropertyChanged("SousCategories")
                End If
            End Set
        End Property

        Private _CategorieName As String
        Public Property CategorieName() As String
            Get
                Return Me._CategorieName
            End Get
            Set(ByVal Value As String)
                ' Ordinal comparison. A name differing only in case is stored and notified.
                If (Not String.Equals(Me._CategorieName, Value, StringComparison.Ordinal)) Then
                    Me._CategorieName = Value
                    OnPropertyChanged("CategorieName")
                End If
            End Set
        End Property

        Private _CFC As String
        Public Property CFC() As String
            Get
                Return Me._CFC
            End Get
            Set(ByVal Value As String)
                ' With Option Compare Text this <> ignores case, so changing "254.x" to "254.X"
                ' stores nothing and raises nothing.
                If (Me._CFC <> Value) Then
                    Me._CFC = Value
                    OnPropertyChanged("CFC")
                End If
            End Set
        End Property

        Private _Description As String
        Public Property Description() As String
            Get
                Return Me._Description
            End Get
            Set(ByVal Value As String)
                If (Me._Description <> Value) Then
                    Me._Description = Value
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Private _Icon As String
        Public Property Icon() As String
            Get
                Return Me._Icon
            End Get
            Set(ByVal Value As String)
                If (Me._Icon <> Value) Then
                    Me._Icon = Value
                    OnPropertyChanged("Icon")
                End If
            End Set
        End Property


        Private _IsSelected As Boolean
        Public Property IsSelected() As Boolean
            Get
                Return _IsSelected
            End Get
            Set(ByVal value As Boolean)
                If (Not value = Me._IsSelected) Then
                    Me._IsSelected = value
                    OnPropertyChanged("IsSelected")
                End If
            End Set
        End Property

        Private _IsExpanded As Boolean
        Public Property IsExpanded() As Boolean
            Get
                Return _IsExpanded
            End Get
            Set(ByVal value As Boolean)
                If (Not value = Me._IsExpanded) Then
                    Me._IsExpanded = value
                    OnPropertyChanged("IsExpanded")
                End If
            End Set
        End Property

        Private _Parent As String = String.Empty
        Public Property Parent() As String
            Get
                Return Me._Parent
            End Get
            Set(ByVal Value As String)
                If (Me._Parent <> Value) Then
                    Me._Parent = Value
                    OnPropertyChanged("Parent")
                End If
            End Set
        End Property

        Private _NodePath As String = String.Empty
        Public Property NodePath() As String
            Get
                Return Me._NodePath
            End Get
            Set(ByVal Value As String)
                ' IsNot compares string references, not content. A different string instance with
                ' equal text is still stored and notified, while passing the same instance is not.
                If (Me._NodePath IsNot Value) Then
                    Me._NodePath = Value
                    OnPropertyChanged("NodePath")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Handles UpdateNeeded from any subscribed child. It changes SousCategories according to
        ''' the requested action, and then always forwards the request through DataChanged.
        ''' </summary>
        Private Sub SousCategorie_UpdateNeeded(ByVal sender As Object, ByVal e As UpdateNeededEventArgs)
            Select Case e.ActionToTake
                Case ActionToTake.CreateItem
                    Me.SousCategories.Add(GetNewSousCategorie())
                    ' Last is the item just added, because Add appends at the end. Subscribing it
                    ' lets the new child request further creates and deletes.
                    AddHandler Me.SousCategories.Last.UpdateNeeded, AddressOf SousCategorie_UpdateNeeded

                Case ActionToTake.DeleteItem
                    ' If sender is not a SousCategorie, DeletedItem is Nothing and Remove removes nothing.
                    Dim DeletedItem As SousCategorie = TryCast(sender, SousCategorie)
                    Me.SousCategories.Remove(DeletedItem)

            End Select
            ' Runs for every action, including ones that match neither case, and always after the
            ' collection has changed.
            RaiseEvent DataChanged(sender, e)
        End Sub

        ''' <summary>
        ''' Every placeholder gets a fresh Guid string as Id, so new children differ by Id even
        ''' though all other fields share the same fixed texts and Parent is the literal "Parent".
        ''' </summary>
        Private Function GetNewSousCategorie() As SousCategorie
            Return New SousCategorie(Guid.NewGuid().ToString(), "New SousCategorie", "New SousCategorie", "rfa.png", "Parent", "New SousCategorie")
        End Function


        ' Implémente le programme INotifyPropertyChanged Interface.
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private Overloads Sub OnPropertyChanged([property] As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([property]))
        End Sub

    End Class
End Namespace
