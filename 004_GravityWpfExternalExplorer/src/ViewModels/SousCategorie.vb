' Holds one leaf node of the classification tree: a sub-category with an Id and bindable
' properties that raise PropertyChanged only when a setter sees a new value. It keeps no children
' and subscribes to nothing. The enclosing Categorie creates and removes these objects in answer
' to their UpdateNeeded requests. Under Option Compare Text, the <> tests ignore letter case.
Option Compare Text

Imports System.ComponentModel

Namespace ViewModels

    Public Class SousCategorie
        Inherits DelegateCommandModelBase
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Stores every argument as given, without checks. Selection and expansion always start
        ''' False, and no PropertyChanged is raised during construction.
        ''' </summary>
        Public Sub New(ByVal Id As String, ByVal SousCategorieName As String, ByVal Description As String, ByVal IconName As String, ByVal Parent As String, ByVal NodePath As String)
            Me._Id = Id
            Me._SousCategorieName = SousCategorieName
            Me._Description = Description
            Me._Icon = IconName
            Me._Parent = Parent
            Me._NodePath = NodePath
            Me._IsSelected = False
            Me._IsExpanded = False
        End Sub

        Private _Id As String
        Public Property Id() As String
            Get
                Return Me._Id
            End Get
            Set(ByVal Value As String)
                ' Option Compare Text makes this test case-insensitive. An Id changed only in
                ' letter case, such as a Guid string written in upper case, is not stored.
                If (Me._Id <> Value) Then
                    Me._Id = Value
                    OnPropertyChanged("Id")
                End If
            End Set
        End Property

        Private _SousCategorieName As String
        Public Property SousCategorieName() As String
            Get
                Return Me._SousCategorieName
            End Get
            Set(ByVal Value As String)
                ' Ordinal comparison, as for the category name: a case-only rename is stored.
                If (Not String.Equals(Me._SousCategorieName, Value, StringComparison.Ordinal)) Then
                    Me._SousCategorieName = Value
                    OnPropertyChanged("SousCategorieName")
                End If
            End Set
        End Property

        Private _Description As String
        Public Property Description() As String
            Get
                Return Me._Description
            End Get
            Set(ByVal Value As String)
                ' Case-only edits to the description are ignored here, unlike SousCategorieName,
                ' which compares ordinally.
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
                ' IsNot tests whether the same string instance is passed. An equal path held in
                ' another string is stored again and notified.
                If (Me._NodePath IsNot Value) Then
                    Me._NodePath = Value
                    OnPropertyChanged("NodePath")
                End If
            End Set
        End Property


        ' Implémente le programme INotifyPropertyChanged Interface.
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises PropertyChanged with this object as sender, naming the property whose setter
        ''' stored a new value.
        ''' </summary>
        Private Overloads Sub OnPropertyChanged([property] As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([property]))
        End Sub


    End Class
End Namespace
