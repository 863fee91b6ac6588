' The page shows the properties of one selected fitting in a dockable pane. It lets the user edit
' per-branch K values, union types and the diameter, then send an Apply request. Callers fill its
' properties (element labels, the gating flags, LookupTableDim, BranchColl, ScaleFactor_K, Angle)
' and then call SetBranchXamUserControl, SetListUnions, SetListDiameters and SetEnabled to push
' that state into the controls, while Clear returns everything to the "no element" state. The four
' branch controls Branch_X1..Branch_X4 and their Expander_X1..Expander_X4 are found by name, so a
' branch item's Index decides which control is touched. Edits enable the Apply button only while
' EnabledEvents is True. Clicking Apply first copies the branch controls back into BranchColl,
' then forwards the Apply request.
Option Compare Text
Option Explicit On

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.API.Common
Imports Gravity.WIN.Common.Enumeration
Imports System.Globalization.CultureInfo
Imports Gravity.API.Parameter.Tools

Public Class DockPageProperties
    Inherits System.Windows.Controls.Page
    Implements INotifyPropertyChanged, Autodesk.Revit.UI.IDockablePaneProvider

#Region "Attributs"
    Private m_ElementParameters As ElementParameters
    ''' <summary>
    ''' Supplies the diameter list, the current diameter index and the gas-diameter text for
    ''' branches. ClearDiameters skips it when it is Nothing, but SetListDiameters and
    ''' SetBranchXamUserControl read it without a check.
    ''' </summary>
    Private m_LookupTableDim As CsLookupTableDim  'principale variable
    ''' <summary>
    ''' ClearDiameters and SetListDiameters replace this by reference with
    ''' LookupTableDim.DiametersCollection, so afterwards it is the very collection the lookup table
    ''' holds.
    ''' </summary>
    Private m_CollectionDiameters As Collection(Of FittingsDiameters)

    Private m_AsBranch As Boolean
    Private m_BranchCount As Integer
    ''' <summary>
    ''' Each item's Index (1 to 4) picks the Branch_X control it belongs to. When this is Nothing,
    ''' SetBranchXamUserControl and GetBranch return at once.
    ''' </summary>
    Private m_BranchColl As List(Of ElementBranchItem)

    Private m_ElementSelected As Boolean

    Private m_DefaultTypeUnion As CsFittingParameterEnum.TypesUnion

    ''' <summary>
    ''' The True initializer does not survive construction, because the constructor's call to Clear
    ''' sets Inverse to False.
    ''' </summary>
    Private m_Inverse As Boolean = True
    Private m_AsInverse As Boolean

    Private m_TypeFitting As Boolean
    Private m_AsTypeFitting As Boolean
    ''' <summary>
    ''' Starts equal to the "-" default of TypeFittingLabel_Property, and Clear sets both to an
    ''' empty string.
    ''' </summary>
    Private m_TypeFittingLabel As String = "-"
    Private m_Category As Autodesk.Revit.DB.Category
    Private m_CategoryName As String
    Private m_Partype As Autodesk.Revit.DB.PartType
    Private m_CurrentDiameter As String
    Private m_Angle As Double
    Private m_AsAngle As Boolean
    Private m_AsKValues As Boolean
    ''' <summary>
    ''' Gate for user edits. While False, no change handler enables Btn_Appliquer, so the page can
    ''' be filled without appearing modified.
    ''' </summary>
    Private m_EnabledEvents As Boolean
    ''' <summary>
    ''' Multiplies branch K values when they are shown and divides them when GetBranch reads them
    ''' back. Left at its default of 0, displayed K values are 0 and the read-back division gives
    ''' Infinity or NaN rather than an exception.
    ''' </summary>
    Private m_ScaleFactor_K As Double
    Private m_HoldSelectedDiameter As Integer    

    Private m_Request As Request_Properties
    Const quote As String = """"

    ''' <summary>
    ''' Routing a setter through here makes the change count as a user edit. PropertyChanged is
    ''' always raised, but Apply is enabled only when EnabledEvents is True.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal pProperty As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))
        If EnabledEvents Then
            Btn_Appliquer.IsEnabled = True
        End If
    End Sub

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) _
                                          Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raised with the originating control as sender when the union combo or the diameter field
    ''' changes selection. Unlike the other handlers, this path does not depend on EnabledEvents.
    ''' </summary>
    Public Shadows Event ValuesChanged(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region "Dependency Properties"

    ''' <summary>
    ''' These values live in the dependency-property store through GetValue/SetValue instead of
    ''' fields, and each registration uses OnValueChanged as its change callback.
    ''' </summary>
    Public Shared ReadOnly Diameters_SelectedIndex_Property As DependencyProperty =
                           DependencyProperty.Register("Diameters_SelectedIndex", GetType(Integer), GetType(DockPageProperties), New PropertyMetadata(AddressOf OnValueChanged))

    Public Shared ReadOnly Diameters_SelectedValue_Property As DependencyProperty =
                           DependencyProperty.Register("Diameters_SelectedValue", GetType(String), GetType(DockPageProperties), New PropertyMetadata(AddressOf OnValueChanged))

    Public Shared ReadOnly TypeUnions_SelectedIndex_Property As DependencyProperty =
                           DependencyProperty.Register("TypeUnions_SelectedIndex", GetType(Integer), GetType(DockPageProperties), New PropertyMetadata(AddressOf OnValueChanged))

    Public Shared ReadOnly TypeUnions_SelectedValue_Property As DependencyProperty =
                           DependencyProperty.Register("TypeUnions_SelectedValue", GetType(CsFittingParameterEnum.TypesUnion), GetType(DockPageProperties), New PropertyMetadata(AddressOf OnValueChanged))

    Public Shared ReadOnly TypeFittingLabel_Property As DependencyProperty =
                           DependencyProperty.Register("TypeFittingLabel", GetType(String), GetType(DockPageProperties), New PropertyMetadata("-", AddressOf OnValueChanged))

    ''' <summary>
    ''' The wrapper raises PropertyChanged itself instead of calling NotifyPropertyChanged.
    ''' Repositioning the selection from ClearDiameters or SetListDiameters therefore never enables
    ''' Apply.
    ''' </summary>
    Public Property Diameters_SelectedIndex() As Integer
        Get
            Return DirectCast(GetValue(DockPageProperties.Diameters_SelectedIndex_Property), Integer)
        End Get
        Set(ByVal value As Integer)
            SetValue(DockPageProperties.Diameters_SelectedIndex_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property

    Public Property Diameters_SelectedValue() As String
        Get
            Return DirectCast(GetValue(DockPageProperties.Diameters_SelectedValue_Property), String)
        End Get
        Set(ByVal value As String)
            SetValue(DockPageProperties.Diameters_SelectedValue_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property

    Public Property TypeUnions_SelectedIndex() As Integer
        Get
            Return DirectCast(GetValue(DockPageProperties.TypeUnions_SelectedIndex_Property), Integer)
        End Get
        Set(ByVal value As Integer)
            SetValue(DockPageProperties.TypeUnions_SelectedIndex_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property

    ''' <summary>
    ''' Read together with TypeUnions_SelectedIndex by BtnDefautTypeUnion_Click, which uses this
    ''' value only when the index is not 0.
    ''' </summary>
    Public Property TypeUnions_SelectedValue() As CsFittingParameterEnum.TypesUnion
        Get
            Return DirectCast(GetValue(DockPageProperties.TypeUnions_SelectedValue_Property), CsFittingParameterEnum.TypesUnion)
        End Get
        Set(value As CsFittingParameterEnum.TypesUnion)
            SetValue(DockPageProperties.TypeUnions_SelectedValue_Property, value)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(Me.Name))
        End Set
    End Property

#End Region

#Region "Propriétés"
    '*******************************************************************************
    'API Properties
    '*******************************************************************************

    '//////////////////////////////////////////////////////////////////////////
    '1/ Informations
    '//////////////////////////////////////////////////////////////////////////

    Public Property HoldSelectedDiameter As Integer
        Get
            Return m_HoldSelectedDiameter
        End Get
        Set(value As Integer)
            m_HoldSelectedDiameter = value
        End Set
    End Property

    'Colection des paramètres
    Public Property ElementParameters As ElementParameters
        Get
            Return m_ElementParameters
        End Get
        Set(value As ElementParameters)
            m_ElementParameters = value
        End Set
    End Property

    'Image prévisualisation
    Public Property PreviewImage As System.Windows.Media.ImageSource
        Get
            Return Img_Preview.Source
        End Get
        Set(ByVal value As System.Windows.Media.ImageSource)
            Img_Preview.Source = value
        End Set
    End Property

    Public Property ElementImage As System.Windows.Media.ImageSource
        Get
            Return Img_Element.Source
        End Get
        Set(ByVal value As System.Windows.Media.ImageSource)
            Img_Element.Source = value
        End Set
    End Property

    'Nom de l'élement
    Public Property ElementName As String
        Get
            ' Label Content is an Object, and under Option Strict Off it is converted to String
            ' when read, so this only round-trips string values.
            Return Lbl_ElementName.Content
        End Get
        Set(ByVal value As String)
            Lbl_ElementName.Content = value
        End Set
    End Property

    'Type d'élément
    Public Property ElementType As String
        Get
            Return Lbl_ElementType.Content
        End Get
        Set(ByVal value As String)
            Lbl_ElementType.Content = value
        End Set
    End Property

    'Num d'article
    Public Property NoArticle As String
        Get
            Return Lbl_NoArticle.Content
        End Get
        Set(ByVal value As String)
            Lbl_NoArticle.Content = value
        End Set
    End Property

    'Numéro d'Id
    Public Property ApiIdent As String
        Get
            Return Chp_Ident.Text
        End Get
        Set(ByVal value As String)
            Chp_Ident.Text = value
        End Set
    End Property

    'Propriétés Id
    Public Property AsIdent As Boolean
        Get
            Return Chp_Ident.IsEnabled
        End Get
        Set(ByVal value As Boolean)
            Chp_Ident.IsEnabled = value
            BtnIdent.IsEnabled = value
            If value Then
                BtnIdent.Visibility = Windows.Visibility.Visible
            Else
                BtnIdent.Visibility = Windows.Visibility.Hidden
            End If
        End Set
    End Property

    Public Property Inverse As Boolean
        Get
            Return m_Inverse
        End Get
        Set(ByVal value As Boolean)
            m_Inverse = value
            NotifyPropertyChanged("Inverse")
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides its grid row by height alone, 20 or 0 units, so the row index must match the
    ''' XAML layout. The flag also gates the inverse controls in SetEnabled.
    ''' </summary>
    Public Property AsInverse As Boolean
        Get
            Return m_AsInverse
        End Get
        Set(ByVal value As Boolean)
            m_AsInverse = value

            If value Then
                GridProperties.RowDefinitions(1).Height = New GridLength(20)
            Else
                GridProperties.RowDefinitions(1).Height = New GridLength(0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Goes through NotifyPropertyChanged, so toggling it counts as an edit once events are
    ''' enabled.
    ''' </summary>
    Public Property TypeFitting As Boolean
        Get
            Return m_TypeFitting
        End Get
        Set(ByVal value As Boolean)
            m_TypeFitting = value
            NotifyPropertyChanged("TypeFitting")
        End Set
    End Property

    ''' <summary>
    ''' Like AsInverse, but for row 2 of GridProperties. SetEnabled also requires it for the
    ''' type-fitting controls.
    ''' </summary>
    Public Property AsTypeFitting As Boolean
        Get
            Return m_AsTypeFitting
        End Get
        Set(ByVal value As Boolean)
            m_AsTypeFitting = value

            If value Then
                GridProperties.RowDefinitions(2).Height = New GridLength(20)
            Else
                GridProperties.RowDefinitions(2).Height = New GridLength(0)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Writes both the field and the dependency property, so the getter and any binding see the
    ''' same text.
    ''' </summary>
    Public Property TypeFittingLabel As String
        Get
            Return m_TypeFittingLabel
        End Get
        Set(ByVal value As String)
            m_TypeFittingLabel = value
            SetValue(DockPageProperties.TypeFittingLabel_Property, value)
            NotifyPropertyChanged("TypeFittingLabel")
        End Set
    End Property

    ''' <summary>
    ''' Only SetEnabled reads it: the type-fitting controls are enabled for angles from 88 to 90
    ''' inclusive, and only when AsAngle is True.
    ''' </summary>
    Public Property Angle As Double
        Get
            Return m_Angle
        End Get
        Set(ByVal value As Double)
            m_Angle = value
        End Set
    End Property

    Public Property AsAngle As Boolean
        Get
            Return m_AsAngle
        End Get
        Set(ByVal value As Boolean)
            m_AsAngle = value
        End Set
    End Property

    'Element selectionné
    Public Property ElementSelected As Boolean
        Get
            Return m_ElementSelected
        End Get
        Set(ByVal value As Boolean)
            m_ElementSelected = value
        End Set
    End Property

    Public Property EnabledEvents As Boolean
        Get
            Return m_EnabledEvents
        End Get
        Set(ByVal value As Boolean)
            m_EnabledEvents = value
        End Set
    End Property

    Public Property DefaultTypeUnion As CsFittingParameterEnum.TypesUnion
        Get
            Return m_DefaultTypeUnion
        End Get
        Set(ByVal value As CsFittingParameterEnum.TypesUnion)
            m_DefaultTypeUnion = value
        End Set
    End Property

    'Mesages status
    Public Property Status As String
        Get
            Return Lbl_Status.Content
        End Get
        Set(ByVal value As String)
            Lbl_Status.Content = value
        End Set
    End Property

    Private Shared Sub OnValueChanged(ByVal source As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        Dim NewValue = e.NewValue
        Dim OldValue = e.OldValue

        Select Case e.Property.Name
            Case "Diameters_SelectedIndex"
            Case "Diameters_SelectedValue"
            Case "TypeUnions_SelectedIndex"
            Case "TypeUnions_SelectedValue"

            Case Else

        End Select

    End Sub

    Private Shared Function OnCoerceValueProperty(ByVal sender As DependencyObject, ByVal data As Object) As Object
        Return data
    End Function

    Private Shared Function OnValidateValueProperty(ByVal data As Object) As Boolean
        Return TypeOf data Is Double
    End Function

#Region "CollectionBranch"
    Public Property AsBranch As Boolean
        Get
            Return m_AsBranch
        End Get
        Set(value As Boolean)
            m_AsBranch = value
        End Set
    End Property

    Public Property BranchCount As Integer
        Get
            Return m_BranchCount
        End Get
        Set(value As Integer)
            m_BranchCount = value
        End Set
    End Property

    Public Property BranchColl As List(Of ElementBranchItem)
        Get
            Return m_BranchColl
        End Get
        Set(value As List(Of ElementBranchItem))
            m_BranchColl = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Gates the Minimum and Maximum K buttons and the K label in SetEnabled, on top of AsBranch
    ''' and AsIdent.
    ''' </summary>
    Public Property AsKValues As Boolean
        Get
            Return m_AsKValues
        End Get
        Set(value As Boolean)
            m_AsKValues = value
        End Set
    End Property

    ''' <summary>
    ''' Example: with a factor of 100, a stored K of 0.25 is shown as 25, and GetBranch turns a
    ''' displayed 25 back into 0.25.
    ''' </summary>
    Public Property ScaleFactor_K As Double
        Get
            Return m_ScaleFactor_K
        End Get
        Set(value As Double)
            m_ScaleFactor_K = value
        End Set
    End Property

    'Fonctions de base de la class représentation utilisateur
    Public Property Request As Request_Properties
        Get
            Return m_Request
        End Get
        Set(value As Request_Properties)
            m_Request = value
        End Set
    End Property
#End Region

#Region "IDockablePaneProvider"
    Public Sub SetupDockablePane(data As Autodesk.Revit.UI.DockablePaneProviderData) Implements Autodesk.Revit.UI.IDockablePaneProvider.SetupDockablePane
        CType(Page, Autodesk.Revit.UI.IDockablePaneProvider).SetupDockablePane(data)
    End Sub
#End Region

#Region "RequestProperties"

    ''' <summary>
    ''' Forwards to whatever Request_Properties is current. The constructor creates one, and the
    ''' Request setter can replace it.
    ''' </summary>
    Private Sub MakeRequest(Request As RequestId_Properties)
        Me.Request.Make(Request)
    End Sub

    Public Sub WakeUp()

    End Sub

    Public Property LookupTableDim As CsLookupTableDim
        Get
            Return m_LookupTableDim
        End Get
        Set(value As CsLookupTableDim)
            m_LookupTableDim = value
        End Set
    End Property

    Public Property Category As Autodesk.Revit.DB.Category
        Get
            Return m_Category
        End Get
        Set(value As Autodesk.Revit.DB.Category)
            m_Category = value
        End Set
    End Property

    Public Property CategoryName As String
        Get
            Return m_CategoryName
        End Get
        Set(value As String)
            m_CategoryName = value
        End Set
    End Property

    Public Property Partype As Autodesk.Revit.DB.PartType
        Get
            Return m_Partype
        End Get
        Set(value As Autodesk.Revit.DB.PartType)
            m_Partype = value
        End Set
    End Property

    ''' <summary>
    ''' SetListDiameters copies this text into Chp_Diameters, so it should be set before that call.
    ''' </summary>
    Public Property CurrentDiameter As String
        Get
            Return m_CurrentDiameter
        End Get
        Set(value As String)
            m_CurrentDiameter = value
            NotifyPropertyChanged("CurrentDiameter")
        End Set
    End Property


    ''' <summary>
    ''' The setter notifies, so replacing the collection is an edit when events are enabled.
    ''' ClearDiameters and SetListDiameters assign through it.
    ''' </summary>
    Public Property CollectionDiameters As System.Collections.ObjectModel.Collection(Of FittingsDiameters)
        Get
            Return m_CollectionDiameters
        End Get
        Set(value As System.Collections.ObjectModel.Collection(Of FittingsDiameters))
            m_CollectionDiameters = value
            NotifyPropertyChanged("CollectionDiameters")
        End Set
    End Property


#End Region

#Region "Constructeur"
    ''' <summary>
    ''' Constructor de la class Property
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' At this point m_LookupTableDim is still Nothing, so the ClearDiameters call inside Clear
        ' keeps this empty collection and only disables the diameter controls.
        CollectionDiameters = New System.Collections.ObjectModel.Collection(Of FittingsDiameters)
        ' Must follow InitializeComponent because Clear writes to named controls. EnabledEvents is
        ' still False, so notifications raised here do not enable Apply.
        Clear()

        m_Request = New Request_Properties()
    End Sub

#End Region

#Region "Méthodes Publiques"

    ''' <summary>
    ''' Resets labels, flags, branches, unions and diameters. EnabledEvents is turned off partway
    ''' through, after Inverse, TypeFitting and TypeFittingLabel have already notified.
    ''' </summary>
    Public Sub Clear()
        ElementName = "Aucun élément sélectionné"
        ElementType = String.Empty
        PreviewImage = Nothing
        NoArticle = String.Empty
        ApiIdent = String.Empty
        AsIdent = False
        Inverse = False
        AsInverse = False
        TypeFitting = False
        TypeFittingLabel = String.Empty
        AsTypeFitting = False
        EnabledEvents = False

        Status = String.Empty

        ClearBranch()
        ClearTypeUnions()
        ClearDiameters()

        ' Disabling Apply last undoes any enabling caused by notifications that ran while
        ' EnabledEvents was still True on entry.
        Btn_Appliquer.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Resets all four branch controls, whether or not BranchColl has an item for them. Each gets
    ''' zeroed K values, is disabled and marked connected, gets a single "-Aucun-" entry of value 0
    ''' in both combos, and has its expander collapsed and disabled. A name not found, or not a
    ''' XamBranch, is skipped.
    ''' </summary>
    Private Sub ClearBranch()

        Dim Coll As New List(Of UnionItem)
        Dim UserControlItem As Object

        For I = 0 To 3
            UserControlItem = Me.FindName("Branch_X" + (I + 1).ToString)

            If UserControlItem IsNot Nothing Then
                If TypeOf UserControlItem Is XamBranch Then
                    With CType(UserControlItem, XamBranch)
                        .K_Value = 0
                        .K_Min = 0
                        .K_Max = 0
                        .Index = I + 1
                        .IsEnabled = False
                        .IsConnected = True

                        .Cb_Union.Items.Clear()
                        .Cb_Union.Items.Add(New UnionItem() With {.Title = "-Aucun-", .TypeUnion = 0})
                        .TypeUnion_SelectedIndex = 0
                        .X_DefaultTypeUnion = 0

                        .Cb_Diameter.Items.Clear()
                        .Cb_Diameter.Items.Add(New DiameterItem() With {.DisplayMember = "-Aucun-", .Diameter = 0})
                        .Diameter_SelectedIndex = 0

                        SetExpander(False, I + 1)

                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Renseigne les propriétés de la dérivation dans l'User Control
    ''' </summary>
    Public Sub SetBranchXamUserControl()
        ' Fills only the controls named by items in BranchColl. The others keep their previous
        ' state, for example the reset state left by ClearBranch.
        If BranchColl Is Nothing Then Exit Sub

        Dim UserControlItem

        If BranchColl.Count > 0 Then
            For I = 0 To BranchColl.Count - 1
                Dim Branch = BranchColl(I)

                ' An Index outside 1 to 4 finds no control, and that item is skipped.
                UserControlItem = Me.FindName("Branch_X" + Branch.Index.ToString)

                If UserControlItem IsNot Nothing Then
                    If TypeOf UserControlItem Is XamBranch Then

                        ' The expander is opened and enabled before the control is filled, so a
                        ' listed branch is always visible even when the control itself ends up
                        ' disabled.
                        SetExpander(True, Branch.Index)

                        With CType(UserControlItem, XamBranch)
                            With CType(UserControlItem, XamBranch)

                                ' Any non-zero union mask enables the control, and a mask of 0
                                ' disables it.
                                .IsEnabled = CBool(Branch.X_UnionMayBe)
                                .K_Value = Branch.K * ScaleFactor_K

                                ' The scaled K_Max also decides CanBeCut just below. A positive
                                ' maximum forces 1, otherwise Branch.X_CanBeCut is used. IIf
                                ' evaluates both operands either way.
                                .K_Min = Branch.K_Min * ScaleFactor_K
                                .K_Max = Branch.K_Max * ScaleFactor_K

                                .Index = Branch.Index

                                'La coupe sera bloquée si la Valeur Kmin=Kmax
                                .CanBeCut = CInt(IIf(.K_Max > 0, 1, Branch.X_CanBeCut))

                                ' Kept on the control so BtnDefautTypeUnion_Click can restore it
                                ' when the page-level union is left on its default entry.
                                .X_DefaultTypeUnion = Branch.X_Default_TypeUnion

                                ' Rebuilds the branch union combo from the mask and selects
                                ' X_TypeUnion. The list the function returns is empty and not used
                                ' here.
                                SetBranchListUnion(UserControlItem, Branch.X_UnionMayBe, Branch.X_TypeUnion)

                                .X_Diameter = Branch.X_Diameter
                                ' Needs LookupTableDim to be set; a Nothing table raises
                                ' NullReferenceException at this call.
                                .X_Diameter_Txt = LookupTableDim.GetGazDiameter(Branch.X_Diameter)


                                .IsConnected = Branch.X_IsConnected
                                Dim Item = CType(.Cb_Diameter.Items(0), DiameterItem)

                                ' A connected branch has its first diameter entry replaced by a
                                ' "*Connected*" placeholder, which is then selected. An
                                ' unconnected branch keeps its current first entry, which after
                                ' ClearBranch is "-Aucun-".
                                If Branch.X_IsConnected Then
                                    .Cb_Diameter.Items(0) = New DiameterItem() With {.DisplayMember = "*Connected*", .Diameter = 0}
                                    .Diameter_SelectedIndex = 0
                                End If

                            End With

                        End With
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Enregistre les propriétés de la dérivation de la userControl 
    ''' dans les coll Branch
    ''' </summary>
    Public Sub GetBranch()
        ' Reverse of SetBranchXamUserControl, but only K and X_TypeUnion are written back onto
        ' each item; diameter and connection are not read from the controls.
        If BranchColl Is Nothing Then Exit Sub

        Dim UserControlItem

        If BranchColl.Count > 0 Then
            For I = 0 To BranchColl.Count - 1
                Dim Branch = BranchColl(I)

                UserControlItem = Me.FindName("Branch_X" + Branch.Index.ToString)

                If UserControlItem IsNot Nothing Then
                    If TypeOf UserControlItem Is XamBranch Then

                        With CType(UserControlItem, XamBranch)
                            ' Divides by ScaleFactor_K to undo the display scaling applied in
                            ' SetBranchXamUserControl.
                            Branch.K = .K_Value / ScaleFactor_K
                            ' With nothing selected, SelectedValue is Nothing, CInt gives 0, and
                            ' the branch is stored with the "-Aucun-" union code.
                            Branch.X_TypeUnion = CType(CInt(.Cb_Union.SelectedValue), CsFittingParameterEnum.TypesUnion)
                        End With
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Enabled and expanded always change together, and a missing expander name is silently
    ''' skipped.
    ''' </summary>
    Private Sub SetExpander(ByVal Value As Boolean, ByVal Index As Integer)
        Dim UserControlItem = Me.FindName("Expander_X" + Index.ToString)

        If UserControlItem IsNot Nothing Then
            If TypeOf UserControlItem Is Expander Then
                With CType(UserControlItem, Expander)
                    .IsEnabled = Value
                    .IsExpanded = Value
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decodes the mask bit by bit: values 1, 2, 4 up to 256 add union codes 1 to 9 after the
    ''' "-Aucun-" entry 0. For example, mask 5 (1 + 4) yields -Aucun- (0), Soudure (1) and Bride de
    ''' transition (3). TypeUnion is then assigned as the selected value, and the returned list is
    ''' always empty.
    ''' </summary>
    Private Function SetBranchListUnion(ByVal BranchItem As XamBranch, UnionMayBeValue As Integer, ByVal TypeUnion As CsFittingParameterEnum.TypesUnion) As List(Of UnionItem)

        SetBranchListUnion = New List(Of UnionItem)

        With BranchItem.Cb_Union.Items
            .Clear()
            .Add(New UnionItem() With {.Title = "-Aucun-", .TypeUnion = 0})

            If (UnionMayBeValue And 1) = 1 Then
                .Add(New UnionItem() With {.Title = "Soudure", .TypeUnion = 1})
            End If
            If (UnionMayBeValue And 2) = 2 Then
                .Add(New UnionItem() With {.Title = "Manchon électro-soudable", .TypeUnion = 2})
            End If
            If (UnionMayBeValue And 4) = 4 Then
                .Add(New UnionItem() With {.Title = "Bride de transition", .TypeUnion = 3})
            End If
            If (UnionMayBeValue And 8) = 8 Then
                .Add(New UnionItem() With {.Title = "Bride Union", .TypeUnion = 4})
            End If
            If (UnionMayBeValue And 16) = 16 Then
                .Add(New UnionItem() With {.Title = "Emboîtement", .TypeUnion = 5})
            End If
            If (UnionMayBeValue And 32) = 32 Then
                .Add(New UnionItem() With {.Title = "Sertissage", .TypeUnion = 6})
            End If
            If (UnionMayBeValue And 64) = 64 Then
                .Add(New UnionItem() With {.Title = "Filetage Femelle", .TypeUnion = 7})
            End If
            If (UnionMayBeValue And 128) = 128 Then
                .Add(New UnionItem() With {.Title = "Filetage Male", .TypeUnion = 8})
            End If
            If (UnionMayBeValue And 256) = 256 Then
                .Add(New UnionItem() With {.Title = "Serrage à rebord", .TypeUnion = 9})
            End If
        End With

        BranchItem.Cb_Union.SelectedValue = TypeUnion

    End Function

    ''' <summary>
    ''' Leaves only the "- Par défaut -" entry with value -1, selects index 0 through the
    ''' dependency-property wrapper, and disables the combo.
    ''' </summary>
    Public Sub ClearTypeUnions()
        Dim SelectedIndex As Integer = 0

        With Cb_Unions.Items
            .Clear()
            .Add(New UnionItem() With {.Title = "- Par défaut -", .TypeUnion = -1})
        End With
        TypeUnions_SelectedIndex = SelectedIndex
        Cb_Unions.IsEnabled = False
    End Sub

    ''' <summary>
    ''' Same mask decoding as SetBranchListUnion, but "- Par défaut -" (-1) always comes first and
    ''' the rest is added only when AsUnionMayBe is True. For example, False gives one item and a
    ''' disabled combo, while True with mask 0 gives two items and an enabled combo.
    ''' </summary>
    Public Function SetListUnions(AsUnionMayBe As Boolean, ByVal UnionMayBeValue As Integer, ByVal TypeUnion As CsFittingParameterEnum.TypesUnion) As List(Of UnionItem)

        SetListUnions = New List(Of UnionItem)

        With Cb_Unions.Items
            .Clear()
            .Add(New UnionItem() With {.Title = "- Par défaut -", .TypeUnion = -1})

            If AsUnionMayBe = True Then
                .Add(New UnionItem() With {.Title = "- Aucun -", .TypeUnion = 0})

                If (UnionMayBeValue And 1) = 1 Then
                    .Add(New UnionItem() With {.Title = "Soudure", .TypeUnion = 1})
                End If
                If (UnionMayBeValue And 2) = 2 Then
                    .Add(New UnionItem() With {.Title = "Manchon électro-soudable", .TypeUnion = 2})
                End If
                If (UnionMayBeValue And 4) = 4 Then
                    .Add(New UnionItem() With {.Title = "Bride de transition", .TypeUnion = 3})
                End If
                If (UnionMayBeValue And 8) = 8 Then
                    .Add(New UnionItem() With {.Title = "Bride Union", .TypeUnion = 4})
                End If
                If (UnionMayBeValue And 16) = 16 Then
                    .Add(New UnionItem() With {.Title = "Emboîtement", .TypeUnion = 5})
                End If
                If (UnionMayBeValue And 32) = 32 Then
                    .Add(New UnionItem() With {.Title = "Sertissage", .TypeUnion = 6})
                End If
                If (UnionMayBeValue And 64) = 64 Then
                    .Add(New UnionItem() With {.Title = "Filetage Femelle", .TypeUnion = 7})
                End If
                If (UnionMayBeValue And 128) = 128 Then
                    .Add(New UnionItem() With {.Title = "Filetage Male", .TypeUnion = 8})
                End If
                If (UnionMayBeValue And 256) = 256 Then
                    .Add(New UnionItem() With {.Title = "Serrage à rebord", .TypeUnion = 9})
                End If
            End If
        End With

        Cb_Unions.SelectedValue = TypeUnion
        ' Enabled only when there is a choice beyond the default entry.
        Cb_Unions.IsEnabled = Cb_Unions.Items.Count > 1
    End Function

    ''' <summary>
    ''' Clears the lookup table's own DiametersCollection, so any other holder of that collection
    ''' sees it emptied down to the single "-Aucun-" entry at index 0. Without a table, only the
    ''' controls are disabled and blanked.
    ''' </summary>
    Public Sub ClearDiameters()
        If m_LookupTableDim IsNot Nothing Then
            m_LookupTableDim.DiametersCollection.Clear()
            m_LookupTableDim.DiametersCollection.Add(New FittingsDiameters() With {.Index = 0, .DiameterMillimetter = "-Aucun-", .DiameterGaz = "-Aucun-"})
            CollectionDiameters = m_LookupTableDim.DiametersCollection

            Diameters_SelectedIndex = 0
        End If

        Cb_Diameters.IsEnabled = False
        Chp_Diameters.Text = String.Empty
    End Sub


    ''' <summary>
    ''' Requires m_LookupTableDim to be set; unlike ClearDiameters there is no Nothing check. The
    ''' selected index comes from the table, and the text field comes from CurrentDiameter.
    ''' </summary>
    Public Sub SetListDiameters()

        CollectionDiameters = m_LookupTableDim.DiametersCollection
        Diameters_SelectedIndex = m_LookupTableDim.CurrentDiameterIndex
        Chp_Diameters.Text = m_CurrentDiameter

        Cb_Diameters.IsEnabled = True
    End Sub

    ''' <summary>
    ''' Determine si une DataRow donnée appartient ou non à un DataTable donné
    ''' </summary>
    ''' <param name="T">Le DataTable </param>
    ''' <param name="R">Le DataRow</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ContainDataRowInDataTable(ByVal T As DataTable, ByVal R As DataRow) As Boolean
        For Each Row As DataRow In T.Rows
            If Row.ItemArray.SequenceEqual(R.ItemArray) Then Return True
        Next
        Return False
    End Function

#End Region

#Region "Events"
    ''' <summary>
    ''' GetBranch runs first, so BranchColl holds the edited K values and union types when the Apply
    ''' request is handled. Apply then stays disabled until the next edit.
    ''' </summary>
    Private Sub BtnAppliquer_Click(sender As Object, e As Windows.RoutedEventArgs)
        GetBranch()
        MakeRequest(RequestId_Properties.Apply)

        Btn_Appliquer.IsEnabled = False
    End Sub

    Private Sub Branch_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles Branch_X1.PropertyChanged, Branch_X2.PropertyChanged, Branch_X3.PropertyChanged, Branch_X4.PropertyChanged

    End Sub

    Private Sub DockPage_DataContextChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        Dim OldValue = e.OldValue
        If Lbl_Status IsNot Nothing Then
            Lbl_Status.Content = "DockPage_DataContextChanged"
        End If
    End Sub

    ''' <summary>
    ''' Any change reported by a branch control counts as an edit, but only while EnabledEvents is
    ''' True.
    ''' </summary>
    Private Sub Branch_ValuesChanged(sender As Object, e As System.EventArgs) Handles Branch_X1.ValuesChanged, Branch_X2.ValuesChanged, Branch_X3.ValuesChanged, Branch_X4.ValuesChanged
        If EnabledEvents Then
            Btn_Appliquer.IsEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Sets K to 0 on all four controls found by name, including disabled ones, and relies on each
    ''' control's ValuesChanged to flag the edit.
    ''' </summary>
    Private Sub BtnMinimum_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim RowCollection As New List(Of UnionItem)
        Dim UserControlItem

        For I = 0 To 3
            UserControlItem = Me.FindName("Branch_X" + (I + 1).ToString)

            If UserControlItem IsNot Nothing Then
                If TypeOf UserControlItem Is XamBranch Then
                    With CType(UserControlItem, XamBranch)
                        .K_Value = 0
                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' K_Max is already scaled by ScaleFactor_K, so the displayed value becomes the displayed
    ''' maximum.
    ''' </summary>
    Private Sub BtnMaximum_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim RowCollection As New List(Of UnionItem)
        Dim UserControlItem

        For I = 0 To 3
            UserControlItem = Me.FindName("Branch_X" + (I + 1).ToString)

            If UserControlItem IsNot Nothing Then
                If TypeOf UserControlItem Is XamBranch Then
                    With CType(UserControlItem, XamBranch)
                        .K_Value = .K_Max
                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Index 0 of Cb_Unions is the "- Par défaut -" entry. When it is selected, each branch goes
    ''' back to its own X_DefaultTypeUnion; otherwise every branch receives the page-level union
    ''' value.
    ''' </summary>
    Private Sub BtnDefautTypeUnion_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles BtnDefautTypeUnion.Click
        Dim RowCollection As New List(Of UnionItem)

        Dim TypeUnionIndex As Integer = TypeUnions_SelectedIndex
        Dim TypeUnionSelectedValue As CsFittingParameterEnum.TypesUnion = TypeUnions_SelectedValue
        Dim UserControlItem

        For I = 0 To 3
            UserControlItem = Me.FindName("Branch_X" + (I + 1).ToString)

            If UserControlItem IsNot Nothing Then
                If TypeOf UserControlItem Is XamBranch Then
                    With CType(UserControlItem, XamBranch)
                        If TypeUnionIndex = 0 Then
                            .Cb_Union.SelectedValue = .X_DefaultTypeUnion
                        Else
                            .Cb_Union.SelectedValue = TypeUnionSelectedValue
                        End If

                    End With
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every control needs value and AsIdent. The branch controls and default-union button also
    ''' need AsBranch, and the K buttons further need AsKValues. Flags are read once, so they must
    ''' be set before this call.
    ''' </summary>
    Public Sub SetEnabled(ByVal value As Boolean)
        BtnMaximum.IsEnabled = value And AsBranch And AsIdent And AsKValues
        BtnMinimum.IsEnabled = value And AsBranch And AsIdent And AsKValues
        Lbl_Cotes_K.IsEnabled = value And AsBranch And AsIdent And AsKValues

        BtnDefautTypeUnion.IsEnabled = value And AsBranch And AsIdent
        Lbl_DefautTypeUnion.IsEnabled = value And AsBranch And AsIdent

        Branch_X1.IsEnabled = value And AsBranch And AsIdent
        Branch_X2.IsEnabled = value And AsBranch And AsIdent
        Branch_X3.IsEnabled = value And AsBranch And AsIdent
        Branch_X4.IsEnabled = value And AsBranch And AsIdent

        Lbl_Inverse.IsEnabled = value And AsInverse And AsIdent
        Ck_Inverse.IsEnabled = value And AsInverse And AsIdent

        ' Example: an Angle of 89.5 passes the 88 to 90 range check, while 87.9 or 90.1 keeps the
        ' type-fitting label and checkbox disabled.
        Lbl_TypeFitting.IsEnabled = value And AsTypeFitting And AsIdent And AsAngle And (Angle >= 88 And Angle <= 90)
        Ck_TypeFitting.IsEnabled = value And AsTypeFitting And AsIdent And AsAngle And (Angle >= 88 And Angle <= 90)

    End Sub

    ''' <summary>
    ''' Both checkboxes share this handler, and a click counts as an edit only once events are
    ''' enabled.
    ''' </summary>
    Private Sub Ck_Click(sender As Object, e As RoutedEventArgs) Handles Ck_Inverse.Click, Ck_TypeFitting.Click
        If EnabledEvents Then
            Btn_Appliquer.IsEnabled = True
        End If
    End Sub

    ''' <summary>
    ''' Raises ValuesChanged without touching Apply, unlike the diameter combo, which does the
    ''' opposite.
    ''' </summary>
    Private Sub Cb_Unions_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Cb_Unions.SelectionChanged
        RaiseEvent ValuesChanged(sender, New System.EventArgs)
    End Sub

    Private Sub Chp_Diameters_SelectionChanged(sender As Object, e As RoutedEventArgs) Handles Chp_Diameters.SelectionChanged
        RaiseEvent ValuesChanged(sender, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Enables Apply when events are enabled but raises no ValuesChanged, and the cast sender is
    ''' not used further.
    ''' </summary>
    Private Sub Cb_Diameters_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Cb_Diameters.SelectionChanged
        Dim Cb_Diameters = CType(sender, ComboBox)

        If EnabledEvents Then
            Btn_Appliquer.IsEnabled = True
        End If
    End Sub

#End Region

End Class
