' Holds the settings a WPF view binds to when assigning X_ parameters to a family of one part
' type. It has four switches that choose whether the diameter, union-maybe, union-with and
' types-union come from part type data, along with their values, their formulas and some general
' options. X_ParameterAssigner is built with the family part type and the target parameter names,
' then fills a fixed list of part types and their branch counts for a combo box. FamilyPartTypItem
' and FormulaItem are the item types of its two observable collections. All three classes
' implement INotifyPropertyChanged, and each notifying setter stores the new value before raising
' the event, so handlers read the updated value.
Imports System.ComponentModel
Imports System.Collections.ObjectModel





Namespace Gravity.WPF
''' <summary>
''' Plain state container: no setter validates or links values. Keeping BranchCount, BranchSelected,
''' the chosen part type and the four Assign switches consistent is left to the code that uses this
''' object.
''' </summary>
Public Class X_ParameterAssigner
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Nothing here fills this from the NbBranch of FamilyPartType, so it stays 0 until it is set.
    ''' </summary>
    Private m_BranchCount As Integer ' nombre max du nombre de derivations
    Private m_BranchSelected As Integer
    Private m_AssignX_Diameter As Boolean 'assouplir ou supprimer l'obligation d'utiliser un diamtre (supprime X_diameter)
    ' si true Assignx_Diameter = Xi_Diameter : le diamètre est le diamètre issu du part type = i
    Private m_AssignX_UnionMayBe As Boolean 'assouplir ou supprimer l'obligation d'utiliser une union (pour le raccord X_UnionMayBe)
    ' si true AssignX_UnionMayBe = Xi_UnionMayBe : une union pourra être utilisé = belongto issu des params de la partype = i
    Private m_AssignX_UnionWith As Boolean 'par quoi entendre le mot union(X_union_with)

    ' si true : AssignX_UnionWith =: Xi_BelongTo : ce qui prend la place de l'union est le belongto de parttyp = i

    Private m_AssignX_TypesUnion As Boolean 'par quoi entendre le mot union(X_types_union)
    ' si true : AssignX_UnionWith =: Xi_partys_union = i
    Private m_X_Diameter_Value As String
    ''' <summary>
    ''' The three union values are Integers that start at 0, while the diameter value is a String
    ''' that starts as Nothing, so an unset diameter and an unset union value differ in kind.
    ''' </summary>
    Private m_X_UnionMayBe_Value As Integer
    Private m_X_UnionWith_Value As Integer 'valeur de belongto de la parttype selectionne par parnumero si AssignX_UnionWith=vrai 
    Private m_X_TypesUnion_Value As Integer 'valeur de i de la part number selectionne par parnumero si AssignX_TypesUnion =vrai
    ''' <summary>
    ''' The four formula strings start as Nothing, and this class does not keep them in step with
    ''' the items of the Formulas collection.
    ''' </summary>
    Private m_X_Diameter_Formula As String
    Private m_X_UnionMayBe_Formula As String
    Private m_X_UnionWith_Formula As String
    Private m_X_TypesUnion_Formula As String
    ''' <summary>
    ''' Three general options, each False until set; this class only stores them and raises change
    ''' events.
    ''' </summary>
    Private m_ChooseValue As Boolean
    Private m_OverrideParameters As Boolean
    Private m_RemoveZeroValue As Boolean
    Private m_FamilyPartType As String 'parttype de la famille à affecter
    Private m_FamilyPartTypes As ObservableCollection(Of FamilyPartTypItem) ' liste des parttypes (combobox)
    Private m_Formulas As ObservableCollection(Of FormulaItem) ' liste des formules (pour les possibilités...)
    Private m_ListAssociatedParameterName As List(Of String) ' liste des noms des paramètre cibles pouvant être associé
    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' The caller's list of target names is kept by reference, so any later change the caller makes
    ''' to that list shows here too. FamilyPartTypes is set through its property, but no handler can
    ''' be attached before New returns, so that event reaches nobody.
    ''' </summary>
    Public Sub New(FamilyPartType As String, ListAssociatedParameterName As List(Of String))
        m_FamilyPartType = FamilyPartType
        m_ListAssociatedParameterName = ListAssociatedParameterName
        FamilyPartTypes = New ObservableCollection(Of FamilyPartTypItem)
        ' Formulas starts empty, and this class adds nothing to it.
        Formulas = New ObservableCollection(Of FormulaItem)
        With FamilyPartTypes
            ''Attention l'ordre dans la liste a une importance pour le NT_Part part type
            .Add(New FamilyPartTypItem With {.PartTyp = "Undefined", .NbBranch = 0})
            .Add(New FamilyPartTypItem With {.PartTyp = "Normal", .NbBranch = 1})
            .Add(New FamilyPartTypItem With {.PartTyp = "Elbow", .NbBranch = 2})
            .Add(New FamilyPartTypItem With {.PartTyp = "Tee", .NbBranch = 3})
            .Add(New FamilyPartTypItem With {.PartTyp = "Transition", .NbBranch = 2})
            .Add(New FamilyPartTypItem With {.PartTyp = "Union", .NbBranch = 2})
            .Add(New FamilyPartTypItem With {.PartTyp = "Cross", .NbBranch = 4})
            .Add(New FamilyPartTypItem With {.PartTyp = "Cap", .NbBranch = 1})
            .Add(New FamilyPartTypItem With {.PartTyp = "ValveNormal", .NbBranch = 2})
        End With
    End Sub
    ''' <summary>
    ''' The four Assign switches are independent booleans, so setting one does not clear or change
    ''' the others or their values and formulas.
    ''' </summary>
    Public Property AssignX_Diameter As Boolean
        Get
            Return m_AssignX_Diameter
        End Get
        Set(value As Boolean)
            m_AssignX_Diameter = value
            OnPropertyChanged("AssignX_Diameter")
        End Set
    End Property
    Public Property AssignX_UnionMayBe As Boolean
        Get
            Return m_AssignX_UnionMayBe
        End Get
        Set(value As Boolean)
            m_AssignX_UnionMayBe = value
            OnPropertyChanged("AssignX_UnionMayBe")
        End Set
    End Property
    Public Property AssignX_UnionWith As Boolean
        Get
            Return m_AssignX_UnionWith
        End Get
        Set(value As Boolean)
            m_AssignX_UnionWith = value
            OnPropertyChanged("AssignX_UnionWith")
        End Set
    End Property
    Public Property AssignX_TypesUnion As Boolean
        Get
            Return m_AssignX_TypesUnion
        End Get
        Set(value As Boolean)
            m_AssignX_TypesUnion = value
            OnPropertyChanged("AssignX_TypesUnion")
        End Set
    End Property


    ''' <summary>
    ''' Any integer is accepted. It is not checked against the NbBranch values in FamilyPartTypes,
    ''' whose largest is 4, for Cross.
    ''' </summary>
    Public Property BranchCount As Integer
        Get
            Return m_BranchCount
        End Get
        Set(value As Integer)
            m_BranchCount = value
            OnPropertyChanged("BranchCount")
        End Set
    End Property
    Public Property ChooseValue As Boolean
        Get
            Return m_ChooseValue
        End Get
        Set(value As Boolean)
            m_ChooseValue = value
            OnPropertyChanged("ChooseValue")
        End Set
    End Property
    Public Property OverrideParameters As Boolean
        Get
            Return m_OverrideParameters
        End Get
        Set(value As Boolean)
            m_OverrideParameters = value
            OnPropertyChanged("OverrideParameters")
        End Set
    End Property
    Public Property RemoveZeroValue As Boolean
        Get
            Return m_RemoveZeroValue
        End Get
        Set(value As Boolean)
            m_RemoveZeroValue = value
            OnPropertyChanged("RemoveZeroValue")
        End Set
    End Property
    ''' <summary>
    ''' Unlike the three union values this is text, and nothing here parses it or checks that it
    ''' holds a number.
    ''' </summary>
    Public Property X_Diameter_Value As String
        Get
            Return m_X_Diameter_Value
        End Get
        Set(value As String)
            m_X_Diameter_Value = value
            OnPropertyChanged("X_Diameter_Value")
        End Set
    End Property
    Public Property X_UnionMayBe_Value As Integer
        Get
            Return m_X_UnionMayBe_Value
        End Get
        Set(value As Integer)
            m_X_UnionMayBe_Value = value
            OnPropertyChanged("X_UnionMayBe_Value")
        End Set
    End Property
    Public Property X_UnionWith_Value As Integer
        Get
            Return m_X_UnionWith_Value
        End Get
        Set(value As Integer)
            m_X_UnionWith_Value = value
            OnPropertyChanged("X_UnionWith_Value")
        End Set
    End Property
    Public Property X_TypesUnion_Value As Integer
        Get
            Return m_X_TypesUnion_Value
        End Get
        Set(value As Integer)
            m_X_TypesUnion_Value = value
            OnPropertyChanged("X_TypesUnion_Value")
        End Set
    End Property


    ''' <summary>
    ''' Holds FormulaItem entries, each with the same four formula names as this class. Being an
    ''' ObservableCollection, it notifies bound lists itself when items are added or removed.
    ''' </summary>
    Public Property Formulas As ObservableCollection(Of FormulaItem)
        Get
            Return m_Formulas

        End Get
        Set(value As ObservableCollection(Of FormulaItem))
            m_Formulas = value
        End Set
    End Property
    Public Property X_Diameter_Formula As String
        Get
            Return m_X_Diameter_Formula
        End Get
        Set(value As String)
            m_X_Diameter_Formula = value
            OnPropertyChanged("X_Diameter_Formula")
        End Set
    End Property
    Public Property X_UnionMayBe_Formula As String
        Get
            Return m_X_UnionMayBe_Formula
        End Get
        Set(value As String)
            m_X_UnionMayBe_Formula = value
            OnPropertyChanged("X_UnionMayBe_Formula")
        End Set
    End Property
    Public Property X_UnionWith_Formula As String
        Get
            Return m_X_UnionWith_Formula

        End Get
        Set(value As String)
            m_X_UnionWith_Formula = value
            OnPropertyChanged("X_UnionWith_Formula")
        End Set

    End Property
    Public Property X_TypesUnion_Formula As String
        Get
            Return m_X_TypesUnion_Formula
        End Get
        Set(value As String)
            m_X_TypesUnion_Formula = value
            OnPropertyChanged("X_TypesUnion_Formula")
        End Set
    End Property




    ''' <summary>
    ''' Assigning a new collection raises FamilyPartTypes, while changes inside the collection are
    ''' reported by the collection itself. A new collection replaces the fixed list built in New and
    ''' its index order.
    ''' </summary>
    Public Property FamilyPartTypes As ObservableCollection(Of FamilyPartTypItem)
        Get
            Return m_FamilyPartTypes
        End Get
        Set(value As ObservableCollection(Of FamilyPartTypItem))
            m_FamilyPartTypes = value
            OnPropertyChanged("FamilyPartTypes")

        End Set
    End Property
    ''' <summary>
    ''' Free text that is not checked against the PartTyp names in FamilyPartTypes, so a name
    ''' outside that list is kept as given.
    ''' </summary>
    Public Property FamilyPartType As String
        Get
            Return m_FamilyPartType
        End Get
        Set(value As String)
            m_FamilyPartType = value
            OnPropertyChanged("FamilyPartType")

        End Set
    End Property


    ''' <summary>
    ''' Any integer is stored; nothing here keeps it within BranchCount or resets it when
    ''' BranchCount or FamilyPartType changes.
    ''' </summary>
    Public Property BranchSelected As Integer
        Get
            Return m_BranchSelected
        End Get
        Set(value As Integer)
            m_BranchSelected = value
            OnPropertyChanged("BranchSelected")
        End Set

    End Property


    ''' <summary>
    ''' Assigning a new list raises the event, but adding to or removing from a List(Of String)
    ''' raises nothing, because List does not report its own changes.
    ''' </summary>
    Public Property ListAssociatedParameterName As List(Of String)
        Get
            Return m_ListAssociatedParameterName
        End Get
        Set(value As List(Of String))
            m_ListAssociatedParameterName = value
            OnPropertyChanged("ListAssociatedParameterName")
        End Set
    End Property

    ''' <summary>
    ''' Shared by every notifying setter. The string must equal the property name exactly because
    ''' bindings match on it, so renaming a property needs the string renamed too. In Visual Basic,
    ''' RaiseEvent with no handler attached does nothing, so no null check is needed.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
End Class
''' <summary>
''' One combo box entry: a part type name and the number of branches a part of that type has, such
''' as 3 for Tee. The name starts as Nothing and the count as 0 until set.
''' </summary>
Public Class FamilyPartTypItem
    Implements INotifyPropertyChanged
    Private m_PartTyp As String
    Private m_NbBranch As Integer
    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Property PartTyp As String
        Get


            Return m_PartTyp
        End Get
        Set(value As String)
            m_PartTyp = value
            OnPropertyChanged("PartTyp")
        End Set
    End Property
    Public Property NbBranch As Integer
        Get


            Return m_NbBranch
        End Get
        Set(value As Integer)
            m_NbBranch = value
            OnPropertyChanged("NbBranch")
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as in X_ParameterAssigner; each class raises only its own event, on its own
    ''' instance.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
End Class
''' <summary>
''' One set of the four formula strings, named like the formula properties of X_ParameterAssigner;
''' this class does not copy values between the two.
''' </summary>
Public Class FormulaItem
    Implements INotifyPropertyChanged
    Private m_X_Diameter_Formula As String
    Private m_X_UnionMayBe_Formula As String
    Private m_X_UnionWith_Formula As String
    Private m_X_TypesUnion_Formula As String
    Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Property X_Diameter_Formula As String
        Get
            Return m_X_Diameter_Formula
        End Get
        Set(value As String)
            m_X_Diameter_Formula = value
            OnPropertyChanged("X_Diameter_Formula")
        End Set
    End Property
    Public Property X_UnionMayBe_Formula As String
        Get
            Return m_X_UnionMayBe_Formula
        End Get
        Set(value As String)
            m_X_UnionMayBe_Formula = value
            OnPropertyChanged("X_UnionMayBe_Formula")
        End Set
    End Property
    Public Property X_UnionWith_Formula As String
        Get
            Return m_X_UnionWith_Formula

        End Get
        Set(value As String)
            m_X_UnionWith_Formula = value
            OnPropertyChanged("X_UnionWith_Formula")
        End Set

    End Property
    Public Property X_TypesUnion_Formula As String
        Get
            Return m_X_TypesUnion_Formula
        End Get
        Set(value As String)
            m_X_TypesUnion_Formula = value
            OnPropertyChanged("X_TypesUnion_Formula")
        End Set
    End Property
    ''' <summary>
    ''' Raises the event only on this item. An ObservableCollection holding the item does not pass
    ''' item property changes on, so a listener must subscribe to each item.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
End Class
End Namespace
