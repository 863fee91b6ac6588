' Holds the top node of a classification tree whose Categorie children each hold SousCategorie
' children, and exposes bindable properties that notify only on a change. The constructor keeps
' the caller's Categorie collection and subscribes to UpdateNeeded on each entry. That handler
' appends a placeholder Categorie for CreateItem and removes the sender for DeleteItem, and it
' raises no further event. Each placeholder Categorie is built with one placeholder SousCategorie,
' which the Categorie constructor wires in turn, so new nodes can themselves request creates and
' deletes. Under Option Compare Text, setters using <> ignore case.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace ViewModels

    Public Class Classification
        Inherits DelegateCommandModelBase
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The Categories argument replaces the default empty collection even when it is Nothing.
        ''' In that case Categories returns Nothing afterwards and the guard below only skips the
        ''' subscription loop.
        ''' </summary>
        Public Sub New(ByVal ClassificationName As String, ByVal CFC As String, ByVal Description As String, ByVal IconName As String, ByVal Parent As String, NodePath As String, ByVal Categories As ObservableCollection(Of Categorie))
            Me._ClassificationName = ClassificationName
            Me._CFC = CFC
            Me._Description = Description
            Me._Icon = IconName
            Me._Categories = Categories
            Me._Parent = Parent
            Me._NodePath = NodePath
            Me._IsSelected = False
            Me._IsExpanded = False

            If (Categories IsNot Nothing) Then
                ' Walks the property, which by now returns the same collection as the argument.
                ' Only entries present now are subscribed; ones added later from outside get no
                ' handler.
                For Each s As Categorie In Me.Categories
                    AddHandler s.UpdateNeeded, AddressOf Categorie_UpdateNeeded
                Next
            End If

        End Sub

        ''' <summary>
        ''' Overwritten by the constructor in every case, including with Nothing.
        ''' </summary>
        Private _Categories As ObservableCollection(Of Categorie) = New ObservableCollection(Of Categorie)
        Public Property Categories() As ObservableCollection(Of Categorie)
            Get
                Return Me._Categories
            End Get
            Set(ByVal Value As ObservableCollection(Of Categorie))
                ' Reference test. A newly assigned collection's items are not subscribed to
                ' UpdateNeeded, so requests from them are not handled here.
                If (Me._Categories IsNot Value) Then
                    Me._Categories = Value
                    OnPropertyChanged("Categories")
                End If
            End Set
        End Property

        Private _SousCategories As ObservableCollection(Of SousCategorie) = New ObservableCollection(Of SousCategorie)

        Private _ClassificationName As String
        Public Property ClassificationName() As String
            Get
                Return Me._ClassificationName
            End Get
            Set(ByVal Value As String)
                ' Binary comparison regardless of Option Compare Text, so a case-only rename is
                ' stored and notified.
                If (StrComp(Me._ClassificationName, Value, CompareMethod.Binary) <> 0) Then
                    Me._ClassificationName = Value
                    OnPropertyChanged("ClassificationName")
                End If
            End Set
        End Property

        Private _CFC As String
        Public Property CFC() As String
            Get
                Return Me._CFC
            End Get
            Set(ByVal Value As String)
                ' Case-insensitive under Option Compare Text, so "254.a" replacing "254.A" is
                ' ignored and raises nothing.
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
                ' Same pattern as IsSelected: a redundant set raises nothing, which keeps a
                ' TreeView binding from looping on its own echoes.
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
                ' Compares references, not text. An equal string held in another instance is
                ' stored again and notified.
                If (Me._NodePath IsNot Value) Then
                    Me._NodePath = Value
                    OnPropertyChanged("NodePath")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Handles UpdateNeeded from subscribed categories. Unlike Categorie, it raises no event of
        ''' its own after changing the collection, and actions other than create and delete leave
        ''' everything unchanged.
        ''' </summary>
        Private Sub Categorie_UpdateNeeded(ByVal sender As Object, ByVal e As UpdateNeededEventArgs)
            Select Case e.ActionToTake
                Case ActionToTake.CreateItem
                    Me.Categories.Add(GetNewCategorie())
                    ' Add appends, so Last is the new placeholder. Subscribing it lets that
                    ' placeholder request its own siblings and deletion.
                    AddHandler Me.Categories.Last.UpdateNeeded, AddressOf Categorie_UpdateNeeded

                Case ActionToTake.DeleteItem
                    ' When sender is not a Categorie, TryCast yields Nothing and Remove finds
                    ' nothing to remove.
                    Dim DeletedItem As Categorie = TryCast(sender, Categorie)
                    Me.Categories.Remove(DeletedItem)

            End Select
        End Sub

        ''' <summary>
        ''' Builds a placeholder category holding one placeholder sub-category. Passing the filled
        ''' collection to the constructor is what subscribes the category to that child, so the
        ''' child's requests reach the new category from the start.
        ''' </summary>
        Private Function GetNewCategorie() As Categorie
            Dim SousCategories = New ObservableCollection(Of SousCategorie)
            SousCategories.Add(New SousCategorie(Guid.NewGuid().ToString(), "New SousCategorie", "New SousCategorie", "rfa.png", "Parent", "New SousCategorie"))
            Return New Categorie("New Categorie", "254.X", "Nouvelle Categorie", "TreeItem.png", "Parent", "New Categorie", SousCategories)
        End Function

        ' Implémente le programme INotifyPropertyChanged Interface.
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private Overloads Sub OnPropertyChanged([property] As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([property]))
        End Sub

    End Class
End Namespace
