' Holds the data for one family parameter together with a list of branch items, each carrying
' values, bounds, a union type and a connector origin. ElementParameters starts from the defaults
' set in InitVariables. Callers then fill its properties and supply ElementBranchItem objects
' either through Add or by replacing BranchColl, and AsBranch is recomputed only on those two
' paths. ElementBranchItem builds its Key once in its constructor, and both equality and hashing
' compare that Key ordinally without regard to case. Its SetValue overloads assign properties by
' name through reflection, so each property setter's own checks still run.
Option Compare Text

Imports Autodesk.Revit.DB


Imports System.Collections.Generic
Imports System.Linq
Imports System.Drawing
Imports System.Reflection

Imports Gravity.WIN.Common.Enumeration
Imports System.Drawing.Image
Imports System.ComponentModel

Namespace Gravity.API.Parameter.Tools
''' <summary>
''' Every property here simply wraps a field, except AsBranch and BranchCount, which are derived
''' from the branch list.
''' </summary>
Public Class ElementParameters

    ''' <summary>
    ''' Runs InitVariables so the strings start empty rather than Nothing and BranchColl starts as
    ''' an empty list, which Add and BranchCount both need.
    ''' </summary>
    Public Sub New()
        InitVariables()
    End Sub

    ''' <summary>
    ''' Appends without checking for an existing equal Key, so two items that are Equal can both be
    ''' stored. After the append the list holds at least one item, so AsBranch always becomes True
    ''' here. The private count field is refreshed too, but BranchCount reads the list itself.
    ''' </summary>
    Public Sub Add(ByVal item As ElementBranchItem)
        _BranchColl.Add(item)
        _AsBranch = _BranchColl.Count > 0
        _BranchCount = _BranchColl.Count
    End Sub

    Private _Parameter As Autodesk.Revit.DB.Parameter
    Public Property Parameter() As Autodesk.Revit.DB.Parameter
        Get
            Return _Parameter
        End Get
        Set(ByVal value As Autodesk.Revit.DB.Parameter)
            _Parameter = value
        End Set
    End Property

    Private _StorageType As StorageType
    Public Property StorageType() As StorageType
        Get
            Return _StorageType
        End Get
        Set(ByVal value As StorageType)
            _StorageType = value
        End Set
    End Property

    Private _ParameterType As ForgeTypeId
    Public Property ParameterType() As ForgeTypeId
        Get
            Return _ParameterType
        End Get
        Set(ByVal value As ForgeTypeId)
            _ParameterType = value
        End Set
    End Property

    Private _Name As String
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _Design As String
    Public Property Design() As String
        Get
            Return _Design
        End Get
        Set(ByVal value As String)
            _Design = value
        End Set
    End Property

    Private _Model As String
    Public Property Model() As String
        Get
            Return _Model
        End Get
        Set(ByVal value As String)
            _Model = value
        End Set
    End Property

    Private _Fabricant As String
    Public Property Fabricant() As String
        Get
            Return _Fabricant
        End Get
        Set(ByVal value As String)
            _Fabricant = value
        End Set
    End Property

    Private _URL As String
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
        End Set
    End Property

    Private _ImageType As Image
    Public Property ImageType() As Image
        Get
            Return _ImageType
        End Get
        Set(ByVal value As Image)
            _ImageType = value
        End Set
    End Property
    Private _ImagePreview As Image
    Public Property ImagePreview() As Image
        Get
            Return _ImagePreview
        End Get
        Set(ByVal value As Image)
            _ImagePreview = value
        End Set
    End Property

    ''' <summary>
    ''' Has no setter and follows the list only through Add and the BranchColl setter, so adding to
    ''' or clearing the list object returned by BranchColl leaves this flag unchanged.
    ''' </summary>
    Private _AsBranch As Boolean
    Public ReadOnly Property AsBranch() As Boolean
        Get
            Return _AsBranch
        End Get
    End Property

    Private _IsEditable As Boolean
    Public Property IsEditable() As Boolean
        Get
            Return _IsEditable
        End Get
        Set(ByVal value As Boolean)
            _IsEditable = value
        End Set
    End Property

    Private _BranchColl As List(Of ElementBranchItem)
    Public Property BranchColl() As List(Of ElementBranchItem)
        Get
            Return _BranchColl
        End Get
        Set(ByVal value As List(Of ElementBranchItem))
            _BranchColl = value
            ' A Nothing list and an empty list both give AsBranch False; assigning a list of 3
            ' items gives True.
            _AsBranch = value IsNot Nothing AndAlso value.Count > 0
        End Set
    End Property

    Private _BranchCount As Integer
    ''' <summary>
    ''' Counts the current list on every read instead of returning the stored field, so the count
    ''' stays right after direct edits to the list object.
    ''' </summary>
    Public ReadOnly Property BranchCount() As Integer
        Get
            Return _BranchColl.Count
        End Get
    End Property

    Private _ApiIdent As String
    Public Property ApiIdent() As String
        Get
            Return _ApiIdent
        End Get
        Set(ByVal value As String)
            _ApiIdent = value
        End Set
    End Property

    Private _NoArticle As String
    Public Property NoArticle() As String
        Get
            Return _NoArticle
        End Get
        Set(ByVal value As String)
            _NoArticle = value
        End Set
    End Property

    Private _NoArticle_Suffix As String
    Public Property NoArticle_Suffix() As String
        Get
            Return _NoArticle_Suffix
        End Get
        Set(ByVal value As String)
            _NoArticle_Suffix = value
        End Set
    End Property

    Private _AsApiIdent As Boolean
    Public Property AsApiIdent() As Boolean
        Get
            Return _AsApiIdent
        End Get
        Set(ByVal value As Boolean)
            _AsApiIdent = value
        End Set
    End Property

    Private _AsInverse As Boolean
    Public Property AsInverse() As Boolean
        Get
            Return _AsInverse
        End Get
        Set(ByVal value As Boolean)
            _AsInverse = value
        End Set
    End Property

    Private _Inverse As Boolean
    Public Property Inverse() As Boolean
        Get
            Return _Inverse
        End Get
        Set(ByVal value As Boolean)
            _Inverse = value
        End Set
    End Property

    Private _ApiType As String
    Public Property ApiType() As String
        Get
            Return _ApiType
        End Get
        Set(ByVal value As String)
            _ApiType = value
        End Set
    End Property
    Private _Custom As Boolean
    Public Property Custom() As Boolean
        Get
            Return _Custom
        End Get
        Set(ByVal value As Boolean)
            _Custom = value
        End Set
    End Property

    Private _AsTypeFitting As Boolean
    Public Property AsTypeFitting() As Boolean
        Get
            Return _AsTypeFitting
        End Get
        Set(ByVal value As Boolean)
            _AsTypeFitting = value
        End Set
    End Property

    Private _TypeFitting As Boolean
    Public Property TypeFitting() As Boolean
        Get
            Return _TypeFitting
        End Get
        Set(ByVal value As Boolean)
            _TypeFitting = value
        End Set
    End Property

    Private _TypeFittingLabel As String
    Public Property TypeFittingLabel() As String
        Get
            Return _TypeFittingLabel
        End Get
        Set(ByVal value As String)
            _TypeFittingLabel = value
        End Set
    End Property

    Private _DefaultTypeUnion As CsFittingParameterEnum.TypesUnion
    Public Property DefaultTypeUnion() As CsFittingParameterEnum.TypesUnion
        Get
            Return _DefaultTypeUnion
        End Get
        Set(ByVal value As CsFittingParameterEnum.TypesUnion)
            _DefaultTypeUnion = value
        End Set
    End Property

    Private _NoArticle_Text As String
    Public Property NoArticle_Text() As String
        Get
            Return _NoArticle_Text
        End Get
        Set(ByVal value As String)
            _NoArticle_Text = value
        End Set
    End Property

    Private _ApiMayBe As Integer
    Public Property ApiMayBe() As Integer
        Get
            Return _ApiMayBe
        End Get
        Set(ByVal value As Integer)
            _ApiMayBe = value
        End Set
    End Property

    Private _AsApiType As Boolean
    Public Property AsApiType() As Boolean
        Get
            Return _AsApiType
        End Get
        Set(ByVal value As Boolean)
            _AsApiType = value
        End Set
    End Property

    Private _AsApiMayBe As Boolean
    Public Property AsApiMayBe() As Boolean
        Get
            Return _AsApiMayBe
        End Get
        Set(ByVal value As Boolean)
            _AsApiMayBe = value
        End Set
    End Property

    Private _Angle As Double
    Public Property Angle() As Double
        Get
            Return _Angle
        End Get
        Set(ByVal value As Double)
            _Angle = value
        End Set
    End Property

    Private _AsAngle As Boolean
    Public Property AsAngle() As Boolean
        Get
            Return _AsAngle
        End Get
        Set(ByVal value As Boolean)
            _AsAngle = value
        End Set
    End Property

    Private _UnionsMayBe As Integer
    Public Property UnionsMayBe() As Integer
        Get
            Return _UnionsMayBe
        End Get
        Set(ByVal value As Integer)
            _UnionsMayBe = value
        End Set
    End Property

    Private _AsUnionsMayBe As Boolean
    Public Property AsUnionsMayBe() As Boolean
        Get
            Return _AsUnionsMayBe
        End Get
        Set(ByVal value As Boolean)
            _AsUnionsMayBe = value
        End Set
    End Property

    Private _AsDefaultTypeUnion As Boolean
    Public Property AsDefaultTypeUnion() As Boolean
        Get
            Return _AsDefaultTypeUnion
        End Get
        Set(ByVal value As Boolean)
            _AsDefaultTypeUnion = value
        End Set
    End Property

    Private _CanBeUsedFor As Integer
    Public Property CanBeUsedFor() As Integer
        Get
            Return _CanBeUsedFor
        End Get
        Set(ByVal value As Integer)
            _CanBeUsedFor = value
        End Set
    End Property

    Private _Table_Dim As String
    Public Property Table_Dim() As String
        Get
            Return _Table_Dim
        End Get
        Set(ByVal value As String)
            _Table_Dim = value
        End Set
    End Property

    Private _AsTableDim As Boolean
    Public Property AsTableDim() As Boolean
        Get
            Return _AsTableDim
        End Get
        Set(ByVal value As Boolean)
            _AsTableDim = value
        End Set
    End Property

    ''' <summary>
    ''' Public, so callers may reset an instance and reuse it. A new empty list replaces BranchColl,
    ''' which means a list obtained earlier from BranchColl is detached rather than cleared.
    ''' NoArticle_Text, CanBeUsedFor, Table_Dim and AsTableDim are not touched, so on a reused
    ''' instance they keep their previous values.
    ''' </summary>
    Public Sub InitVariables()
        _Parameter = Nothing
        _StorageType = StorageType.None
        _ParameterType = Nothing
        _ImageType = Nothing
        _ImagePreview = Nothing
        ' ApiIdent starts as the literal "-Aucune-" rather than empty, so a test for an empty
        ' identifier does not treat a fresh object as empty.
        _ApiIdent = "-Aucune-"
        _ApiType = String.Empty
        ' Assigning Nothing to a value-typed field stores its default. That gives 0 for ApiMayBe
        ' and UnionsMayBe, 0.0 for Angle, and the enum's zero value for DefaultTypeUnion.
        _ApiMayBe = Nothing
        _AsApiIdent = False
        _AsApiType = False
        _AsApiMayBe = False
        _AsBranch = False
        _AsInverse = False
        _AsTypeFitting = False
        _AsAngle = False
        _AsUnionsMayBe = False
        _AsDefaultTypeUnion = False
        _BranchCount = 0
        ' The list is created here rather than left as Nothing because Add and BranchCount call
        ' into it directly.
        _BranchColl = New List(Of ElementBranchItem)()
        _Inverse = False
        _TypeFitting = False
        _TypeFittingLabel = String.Empty
        _Angle = Nothing
        _UnionsMayBe = Nothing
        _DefaultTypeUnion = Nothing
        _Custom = False
        _Name = String.Empty
        _Design = String.Empty
        _Model = String.Empty
        _Fabricant = String.Empty
        _URL = String.Empty
        _NoArticle = String.Empty
        _NoArticle_Suffix = String.Empty
        _IsEditable = False
    End Sub

    ''' <summary>
    ''' Resets through InitVariables only when Init is True; passing False changes nothing.
    ''' </summary>
    Private Sub Clear(ByVal Init As Boolean)
        If Init Then
            InitVariables()
        End If
    End Sub

End Class

''' <summary>
''' Equality depends on Key alone, so two items with the same Key but different X or K values are
''' Equal and land together in hash-based collections.
''' </summary>
Public Class ElementBranchItem
    Implements IEquatable(Of ElementBranchItem)

    ''' <summary>
    ''' Key is the enum member's name followed by the index digits, so an index of 12 appends "12";
    ''' an enum value with no defined member contributes its number instead of a name. X_CanBeCut
    ''' starts at -1 rather than the Integer default of 0.
    ''' </summary>
    Public Sub New(ByVal vType As CsFittingParameterEnum.TypeVariable, ByVal vIndex As Integer)
        _TypeVariable = vType
        _Index = vIndex
        _Key = vType.ToString() & vIndex.ToString()
        _X_CanBeCut = -1
    End Sub

    Private _Index As Integer
    Public Property Index() As Integer
        Get
            Return _Index
        End Get
        Set(ByVal value As Integer)
            _Index = value
        End Set
    End Property

    ''' <summary>
    ''' Key is computed only in the constructor. Later changes to Index or TypeVariable do not
    ''' update it, so equality and hashing keep following the original pair unless Key is also set.
    ''' </summary>
    Private _Key As String
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property

    Private _TypeVariable As CsFittingParameterEnum.TypeVariable
    Public Property TypeVariable() As CsFittingParameterEnum.TypeVariable
        Get
            Return _TypeVariable
        End Get
        Set(ByVal value As CsFittingParameterEnum.TypeVariable)
            _TypeVariable = value
        End Set
    End Property

    Private _ParameterDesign As String
    Public Property ParameterDesign() As String
        Get
            Return _ParameterDesign
        End Get
        Set(ByVal value As String)
            _ParameterDesign = value
        End Set
    End Property

    Private _X As Double
    Public Property X() As Double
        Get
            Return _X
        End Get
        Set(ByVal value As Double)
            _X = value
        End Set
    End Property

    Private _X_Min As Double
    Public Property X_Min() As Double
        Get
            Return _X_Min
        End Get
        Set(ByVal value As Double)
            _X_Min = value
        End Set
    End Property

    Private _X_Max As Double
    Public Property X_Max() As Double
        Get
            Return _X_Max
        End Get
        Set(ByVal value As Double)
            _X_Max = value
        End Set
    End Property

    Private _X_effective As Double
    Public Property X_effective() As Double
        Get
            Return _X_effective
        End Get
        Set(ByVal value As Double)
            _X_effective = value
        End Set
    End Property

    Private _K As Double
    Public Property K() As Double
        Get
            Return _K
        End Get
        Set(ByVal value As Double)
            _K = value
        End Set
    End Property

    Private _K_Min As Double
    Public Property K_Min() As Double
        Get
            Return _K_Min
        End Get
        Set(ByVal value As Double)
            _K_Min = value
        End Set
    End Property

    Private _K_Max As Double
    Public Property K_Max() As Double
        Get
            Return _K_Max
        End Get
        Set(ByVal value As Double)
            _K_Max = value
        End Set
    End Property

    Private _K_effective As Double
    Public Property K_effective() As Double
        Get
            Return _K_effective
        End Get
        Set(ByVal value As Double)
            _K_effective = value
        End Set
    End Property

    Private _X_Union As Double
    Public Property X_Union() As Double
        Get
            Return _X_Union
        End Get
        Set(ByVal value As Double)
            _X_Union = value
        End Set
    End Property

    Private _X_TypeUnion As CsFittingParameterEnum.TypesUnion
    Public Property X_TypeUnion() As CsFittingParameterEnum.TypesUnion
        Get
            Return _X_TypeUnion
        End Get
        Set(ByVal value As CsFittingParameterEnum.TypesUnion)
            ' Enum.IsDefined rejects any integer cast to TypesUnion that matches no declared
            ' member, and such a value is stored as Aucun_type instead. Until the first assignment
            ' the field holds the enum's zero value.
            If [Enum].IsDefined(GetType(CsFittingParameterEnum.TypesUnion), value) Then
                _X_TypeUnion = value
            Else
                _X_TypeUnion = CsFittingParameterEnum.TypesUnion.Aucun_type
            End If
        End Set
    End Property

    Private _X_Default_TypeUnion As CsFittingParameterEnum.TypesUnion
    Public Property X_Default_TypeUnion() As CsFittingParameterEnum.TypesUnion
        Get
            Return _X_Default_TypeUnion
        End Get
        Set(ByVal value As CsFittingParameterEnum.TypesUnion)
            ' Uses the same fallback as X_TypeUnion: any undefined value is stored as Aucun_type.
            If [Enum].IsDefined(GetType(CsFittingParameterEnum.TypesUnion), value) Then
                _X_Default_TypeUnion = value
            Else
                _X_Default_TypeUnion = CsFittingParameterEnum.TypesUnion.Aucun_type
            End If
        End Set
    End Property

    Private _X_UnionWith As Integer
    Public Property X_UnionWith() As Integer
        Get
            Return _X_UnionWith
        End Get
        Set(ByVal value As Integer)
            ' Values above 63 are dropped without error and the previous value stays, so setting
            ' 64 after 5 leaves 5. Negative values are accepted.
            If value <= 63 Then
                _X_UnionWith = value
            End If
        End Set
    End Property

    Private _X_UnionMayBe As CsFittingParameterEnum.UnionMayBe
    Public Property X_UnionMayBe() As CsFittingParameterEnum.UnionMayBe
        Get
            Return _X_UnionMayBe
        End Get
        Set(ByVal value As CsFittingParameterEnum.UnionMayBe)
            _X_UnionMayBe = value
        End Set
    End Property

    Private _X_Diameter As Double
    Public Property X_Diameter() As Double
        Get
            Return _X_Diameter
        End Get
        Set(ByVal value As Double)
            _X_Diameter = value
        End Set
    End Property

    Private _X_IsConnected As Boolean
    Public Property X_IsConnected() As Boolean
        Get
            Return _X_IsConnected
        End Get
        Set(ByVal value As Boolean)
            _X_IsConnected = value
        End Set
    End Property

    Private _X_Angle As Double
    Public Property X_Angle() As Double
        Get
            Return _X_Angle
        End Get
        Set(ByVal value As Double)
            _X_Angle = value
        End Set
    End Property

    Private _X_DiameterAssocied As String
    Public Property X_DiameterAssocied() As String
        Get
            Return _X_DiameterAssocied
        End Get
        Set(ByVal value As String)
            _X_DiameterAssocied = value
        End Set
    End Property

    Private _X_Connector_Origin As XYZ
    Public Property X_Connector_Origin() As XYZ
        Get
            Return _X_Connector_Origin
        End Get
        Set(ByVal value As XYZ)
            _X_Connector_Origin = value
        End Set
    End Property

    Private _X_CanBeCut As Integer
    Public Property X_CanBeCut() As Integer
        Get
            Return _X_CanBeCut
        End Get
        Set(ByVal value As Integer)
            _X_CanBeCut = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the declared spelling of a public instance property matched without regard to case,
    ''' so "x_min" gives "X_Min". A name with no match is returned unchanged.
    ''' </summary>
    Private Function GetCaseSensitive(ByVal PropertyName As String) As String
        Dim result As String = PropertyName

        ' Only public instance properties are searched, so the private backing fields are never
        ' returned.
        Dim props() As PropertyInfo = GetType(ElementBranchItem).GetProperties(BindingFlags.Instance Or BindingFlags.Public)

        For Each p As PropertyInfo In props
            If PropertyName.ToLower = p.Name.ToLower Then
                result = p.Name
                Exit For
            End If
        Next

        Return result


    End Function

    Public Sub SetValue(ByVal PropertyName As String, ByVal Value As Double)
        ' The IgnoreCase lookup lets "x_min" find X_Min, and an unknown name gives Nothing, so the
        ' call does nothing. The value is written only when the property is exactly Double, so
        ' SetValue("Index", 2.5) is ignored because Index is an Integer.
        Dim p = GetType(ElementBranchItem).GetProperty(PropertyName, BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public)
        If Not p Is Nothing Then
            If Value.GetType.Equals(p.PropertyType) Then
                p.SetValue(Me, Value)
            End If
        End If
    End Sub

    Public Sub SetValue(ByVal PropertyName As String, ByVal Value As Integer)
        Dim p = GetType(ElementBranchItem).GetProperty(PropertyName, BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public)
        If Not p Is Nothing Then
            ' mType is always True, so each test below only asks whether its condition holds. An
            ' Integer property takes the value directly, while an enum property is handed the raw
            ' Integer through reflection. When that assignment goes through, the property's setter
            ' runs, so the 63 limit on X_UnionWith still applies. A Double property is never set
            ' by this overload, so SetValue("X", 3) leaves X unchanged.
            Dim mType As Boolean = True
            If mType = Value.GetType.Equals(p.PropertyType) Then
                p.SetValue(Me, Value)
                Exit Sub
            ElseIf mType = p.PropertyType.IsEnum Then
                p.SetValue(Me, Value)
            End If
        End If
    End Sub

    Public Sub SetValue(ByVal PropertyName As String, ByVal Value As String)
        Dim p = GetType(ElementBranchItem).GetProperty(PropertyName, BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public)
        If Not p Is Nothing Then
            ' A String property takes the text as it is. For an enum property the text goes
            ' through Enum.Parse, which is case-sensitive in this form and also accepts a numeric
            ' string. Text that names no member and is not a number throws ArgumentException. A
            ' parsed number that matches no TypesUnion member still ends up as Aucun_type through
            ' the property setter.
            Dim mType As Boolean = True
            If mType = Value.GetType.Equals(p.PropertyType) Then
                p.SetValue(Me, Value)
                Exit Sub
            ElseIf mType = p.PropertyType.IsEnum Then
                p.SetValue(Me, [Enum].Parse(p.PropertyType, Value))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reached through IEquatable even though it is Protected, and Equals(Object) forwards here.
    ''' Key is compared ordinally, ignoring case.
    ''' </summary>
    Protected Overloads Function Equals(ByVal eqItem As ElementBranchItem) As Boolean Implements IEquatable(Of ElementBranchItem).Equals
        If eqItem Is Nothing Then Return False
        Return String.Equals(Me._Key, eqItem.Key, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Anything that is not an ElementBranchItem, including Nothing, is unequal; otherwise the
    ''' typed Equals compares the Keys.
    ''' </summary>
    Public Overrides Function Equals(ByVal eqItem As Object) As Boolean
        If eqItem Is Nothing Then Return False

        Dim itemObj As ElementBranchItem = TryCast(eqItem, ElementBranchItem)
        If itemObj Is Nothing Then
            Return False
        Else
            Return Equals(itemObj)
        End If
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Uses the same OrdinalIgnoreCase comparer as Equals, so Keys that differ only in case,
        ' such as "ab1" and "AB1", produce the same hash, as Dictionary and HashSet require for
        ' Equal items.
        Return StringComparer.OrdinalIgnoreCase.GetHashCode(Me._Key)
    End Function
End Class

End Namespace
