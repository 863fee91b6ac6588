' View model for a three-level tree of classifications, categories and sub-categories loaded from
' a DatasProvider. The constructor fills Classifications from the provider and subscribes to each
' item's UpdateNeeded event. The handler then appends a template classification or removes the
' sender, so the items themselves can grow or prune the tree. The collection setters raise
' PropertyChanged, so bindings pick up replaced collections.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Gravity.WIN.Common

Namespace ViewModels
Public Class TreeViewModel
    Inherits GridViewModel
    Implements INotifyPropertyChanged

    Private _Classifications As ObservableCollection(Of Classification)
    Private _Categories As ObservableCollection(Of Categorie)
    Private _SousCategories As ObservableCollection(Of SousCategorie)
    Private _DatasProvider As DataProvider.DatasProvider

    Public Sub New()
        MyBase.New
        _DatasProvider = New DataProvider.DatasProvider(True)
        Select Case _DatasProvider.Status
            Case DataProvider.DatasProviderStatus.AsErrorAndContinous

        End Select
        ' This parses as (Status = AsErrorAndStop) = False Or Status = None, so classifications
        ' load for every status except AsErrorAndStop, and on that status Classifications stays
        ' Nothing.
        If _DatasProvider.Status = DataProvider.DatasProviderStatus.AsErrorAndStop = False Or _DatasProvider.Status = DataProvider.DatasProviderStatus.None Then
            Classifications = _DatasProvider.ClassificationCollection
            For Each item In Classifications
                AddHandler item.UpdateNeeded, AddressOf Classification_UpdateNeeded
            Next
        End If
    End Sub
    Private Sub Classification_UpdateNeeded(sender As Object, e As UpdateNeededEventArgs)
        Select Case e.ActionToTake
            Case ActionToTake.CreateItem
                ' A new classification is always appended at the end, whichever item asked. It is
                ' subscribed here because the constructor only covered the items loaded at start.
                Classifications.Add(GetNewClassification)
                AddHandler Classifications.Last.UpdateNeeded, AddressOf Classification_UpdateNeeded
            Case ActionToTake.DeleteItem
                Dim classif = TryCast(sender, Classification)
                ' The sender must be the Classification itself; any other sender becomes Nothing,
                ' and Remove leaves the list unchanged.
                Classifications.Remove(classif)
        End Select
    End Sub
    Private Function GetNewClassification() As Classification
        ' Builds a placeholder branch of one Categorie holding one SousCategorie, whose first
        ' argument is a fresh GUID string, so it differs on every call while the other labels
        ' repeat.
        Dim sousoutils = New ObservableCollection(Of SousCategorie)
        sousoutils.Add(New SousCategorie(Guid.NewGuid.ToString, "New SousCategorie", "New SousCategorie",
                                 "rfa.png", "Parent", "New SousCategorie"))

        Dim outils = New ObservableCollection(Of Categorie)
        outils.Add(New Categorie("New Categorie", "254.X", "Nouvelle Categorie",
                                  "TreeItem.png", "Parent", "New Categorie", sousoutils))

        Dim itemClassification = New Classification("New Classification", "2X", "Nouvelle Classification",
                                 "TreeItem.png", "Parent", "New Classification", outils)
        Return itemClassification
    End Function
    Public Property DatasProvider() As DataProvider.DatasProvider
        Get
            Return _DatasProvider
        End Get
        Set(ByVal value As DataProvider.DatasProvider)
            _DatasProvider = value
        End Set
    End Property
    Public Property Classifications() As ObservableCollection(Of Classification)
        Get
            Return _Classifications
        End Get
        Set(ByVal value As ObservableCollection(Of Classification))
            _Classifications = value
            ' The name passed must match the property name exactly, or bound views will not
            ' refresh.
            OnPropertyChanged("Classifications")
        End Set
    End Property

    Public Property Categories() As ObservableCollection(Of Categorie)
        Get
            Return _Categories
        End Get
        Set(ByVal value As ObservableCollection(Of Categorie))
            _Categories = value
            OnPropertyChanged("Categories")
        End Set
    End Property

    Public Property SousCategories() As ObservableCollection(Of SousCategorie)
        Get
            Return _SousCategories
        End Get
        Set(ByVal value As ObservableCollection(Of SousCategorie))
            _SousCategories = value
            OnPropertyChanged("SousCategories")
        End Set
    End Property
#Region "INotifyPropertyChanged Interface"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal [property] As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs([property]))
    End Sub
#End Region
End Class
End Namespace
