' Describes routing-preference fitting entries for ducts and pipes as plain property bags.
' DuctFittingItem and PipeFittingItem hold the same set of fields and differ only in DuctTypeName
' versus PipeTypeName. They share no base class or interface, so code that handles both kinds must
' treat them separately. Each subclass adds one fitting-kind field and a constructor that stores
' the given type name through the base property, and since that is its only constructor, no
' subclass item can be created without a type name. No member validates values or keeps related
' fields in step, and every property returns exactly what was last assigned.
Imports Autodesk.Revit.DB
Imports System.Drawing

''' <summary>
''' Classe représentant un Élément de routage de type coude.
''' </summary>
''' <remarks></remarks>
Public Class DuctElbowItem
    Inherits DuctFittingItem

    ''' <summary>
    ''' The constructor does not set this, so it keeps the default value of TypeElbow until the
    ''' property is assigned.
    ''' </summary>
    Private m_TypeElbow As TypeElbow

    ''' <summary>
    ''' The base class has only its implicit parameterless constructor, which runs first and leaves
    ''' every inherited field at 0 or Nothing, so the name passed here is the one value a new item
    ''' starts with.
    ''' </summary>
    Sub New(sDuctTypeName As String)
        DuctTypeName = sDuctTypeName
    End Sub

    Public Property TypeElbow() As TypeElbow
        Get
            Return m_TypeElbow
        End Get
        Set(ByVal value As TypeElbow)
            m_TypeElbow = value
        End Set
    End Property

End Class



' ==============================================================
' Classe représentant un Élément de routage de canal raccord croix.
' ==============================================================
Public Class DuctCrossItem
    Inherits DuctFittingItem

    ''' <summary>
    ''' The duct side has elbow, cross and tee items but no union item, unlike the pipe classes
    ''' below.
    ''' </summary>
    Private m_TypeCross As TypeCross

    ''' <summary>
    ''' Although the parameter is called a curve type name, it is stored in DuctTypeName just as in
    ''' the elbow and tee constructors.
    ''' </summary>
    Sub New(sCurveTypeName As String)
        DuctTypeName = sCurveTypeName
    End Sub
    Public Property TypeCross() As TypeCross
        Get
            Return m_TypeCross
        End Get
        Set(ByVal value As TypeCross)
            m_TypeCross = value
        End Set
    End Property

End Class

' ==============================================================
' Classe représentant un Élément de routage de canal raccord Té (Tee). 
' ==============================================================
Public Class DuctTeeItem
    Inherits DuctFittingItem

    Private m_TypeTee As TypeTee
    Sub New(sDuctTypeName As String)
        ' The argument is not checked, so passing Nothing leaves DuctTypeName as Nothing.
        DuctTypeName = sDuctTypeName
    End Sub
    Public Property TypeTee() As TypeTee
        Get
            Return m_TypeTee
        End Get
        Set(ByVal value As TypeTee)
            m_TypeTee = value
        End Set
    End Property

End Class


' ==============================================================
' Classe représentant un Élément de routage de type coude.
' ==============================================================
Public Class PipeElbowItem
    Inherits PipeFittingItem

    ''' <summary>
    ''' Mirrors the duct elbow field, but this class derives from PipeFittingItem, so a pipe elbow
    ''' item is not a DuctFittingItem and cannot be used where one is expected.
    ''' </summary>
    Private m_TypeElbow As TypeElbow

    Sub New(sPipeTypeName As String)
        ' Writes through the inherited PipeTypeName property, which is the only base field a new
        ' item receives.
        PipeTypeName = sPipeTypeName
    End Sub

    Public Property TypeElbow() As TypeElbow
        Get
            Return m_TypeElbow
        End Get
        Set(ByVal value As TypeElbow)
            m_TypeElbow = value
        End Set
    End Property

End Class

' ==============================================================
' Classe représentant un Élément de routage de tuyau raccord croix.
' ==============================================================
Public Class PipeCrossItem
    Inherits PipeFittingItem

    Private m_TypeCross As TypeCross
    Sub New(sPipeTypeName As String)
        PipeTypeName = sPipeTypeName
    End Sub
    Public Property TypeCross() As TypeCross
        Get
            Return m_TypeCross
        End Get
        Set(ByVal value As TypeCross)
            m_TypeCross = value
        End Set
    End Property

End Class
' ==============================================================
' Classe représentant un Élément de routage de tuyau raccord Union.
' ==============================================================
Public Class PipeUnionItem
    Inherits PipeFittingItem

    ''' <summary>
    ''' Union items exist only on the pipe side, and TypeUnion, like the other kind fields, stays at
    ''' its default until it is set.
    ''' </summary>
    Private m_TypeUnion As TypeUnion
    Sub New(sPipeTypeName As String)
        PipeTypeName = sPipeTypeName
    End Sub

    Public Property TypeUnion() As TypeUnion
        Get
            Return m_TypeUnion
        End Get
        Set(ByVal value As TypeUnion)
            m_TypeUnion = value
        End Set
    End Property

End Class

' ==============================================================
' Classe représentant un Élément de routage de tuyau raccord Té (Tee).
' ==============================================================
Public Class PipeTeeItem
    Inherits PipeFittingItem

    Private m_TypeTee As TypeTee
    ''' <summary>
    ''' Follows the same pattern as the elbow, cross and union constructors, so only PipeTypeName is
    ''' filled.
    ''' </summary>
    Sub New(sPipeTypeName As String)
        PipeTypeName = sPipeTypeName
    End Sub
    Public Property TypeTee() As TypeTee
        Get
            Return m_TypeTee
        End Get
        Set(ByVal value As TypeTee)
            m_TypeTee = value
        End Set
    End Property

End Class

' ==============================================================
' Classe de base d'Item/Objet de Préférence.
' ==============================================================

Public Class DuctFittingItem
    ''' <summary>
    ''' Index and IndexRule are separate integers, both 0 until assigned, and nothing derives one
    ''' from the other.
    ''' </summary>
    Private m_Index As Integer
    Private m_Key As String
    Private m_DuctTypeName As String
    ''' <summary>
    ''' GroupTypeName is free text kept apart from GroupType, so assigning either one leaves the
    ''' other unchanged.
    ''' </summary>
    Private m_GroupTypeName As String
    ''' <summary>
    ''' Uses the Revit API RoutingPreferenceRuleGroupType enumeration and starts at its zero value
    ''' until the property is set.
    ''' </summary>
    Private m_GroupType As RoutingPreferenceRuleGroupType
    ''' <summary>
    ''' MEPPartId and ElementId are two independent ElementId fields, and neither is filled from the
    ''' other.
    ''' </summary>
    Private m_MEPPartId As ElementId
    Private m_IndexRule As Integer
    ''' <summary>
    ''' FamilyName is not derived from FamilySymbol, so the two can disagree if only one is
    ''' assigned.
    ''' </summary>
    Private m_FamilySymbol As FamilySymbol
    Private m_FamilyName As String
    Private m_Name As String
    Private m_Description As String
    Private m_ElementId As ElementId ' ID Du MEP Pièce (Part de la famille chargée )
    ''' <summary>
    ''' Image and ImageBitmap are stored separately, and setting one does not convert or update the
    ''' other.
    ''' </summary>
    Private m_Image As Drawing.Image
    Private m_ImageBitmap As Drawing.Bitmap

    Public Property Index() As Integer
        Get
            Return m_Index
        End Get
        Set(ByVal value As Integer)
            m_Index = value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return m_Key
        End Get
        Set(ByVal value As String)
            m_Key = value
        End Set
    End Property
    ''' <summary>
    ''' Every duct subclass constructor writes this property, so it is the one field set when an
    ''' item is created.
    ''' </summary>
    Public Property DuctTypeName() As String
        Get
            Return m_DuctTypeName
        End Get
        Set(ByVal value As String)
            m_DuctTypeName = value
        End Set
    End Property
    Public Property GroupTypeName() As String
        Get
            Return m_GroupTypeName
        End Get
        Set(ByVal value As String)
            m_GroupTypeName = value
        End Set
    End Property

    Public Property GroupType() As RoutingPreferenceRuleGroupType
        Get
            Return m_GroupType
        End Get

        Set(ByVal value As RoutingPreferenceRuleGroupType)
            m_GroupType = value
        End Set
    End Property

    Public Property MEPPartId() As ElementId
        Get
            Return m_MEPPartId
        End Get
        Set(ByVal value As ElementId)
            m_MEPPartId = value
        End Set
    End Property
    ''' <summary>
    ''' Position du fitting dans la ruleCollection. Lors d'une suppression de l'Objet Fitting.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IndexRule() As Integer
        Get
            ' Returned as stored, since nothing in this class shifts the value when earlier rules
            ' are removed from the collection.
            Return m_IndexRule
        End Get
        Set(ByVal value As Integer)
            m_IndexRule = value
        End Set
    End Property

    Public Property FamilySymbol() As FamilySymbol
        Get
            Return m_FamilySymbol
        End Get
        Set(ByVal value As FamilySymbol)
            m_FamilySymbol = value
        End Set
    End Property

    Public Property FamilyName() As String
        Get
            Return m_FamilyName
        End Get
        Set(ByVal value As String)
            m_FamilyName = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As Image)
            m_Image = value
        End Set
    End Property

    Public Property ImageBitmap() As Bitmap
        Get
            Return m_ImageBitmap
        End Get
        Set(ByVal value As Bitmap)
            m_ImageBitmap = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property

    Public Property ElementId() As ElementId
        Get
            Return m_ElementId
        End Get
        Set(ByVal value As ElementId)
            m_ElementId = value
        End Set
    End Property
End Class

''' <summary>
''' Has the same fields as DuctFittingItem, with PipeTypeName in place of DuctTypeName; the two are
''' unrelated types, so a field added to one does not appear in the other.
''' </summary>
Public Class PipeFittingItem
    Private m_Index As Integer
    Private m_Key As String
    Private m_PipeTypeName As String
    Private m_GroupTypeName As String
    Private m_GroupType As RoutingPreferenceRuleGroupType
    Private m_MEPPartId As ElementId
    Private m_IndexRule As Integer
    Private m_FamilySymbol As FamilySymbol
    Private m_FamilyName As String
    Private m_Name As String
    Private m_Description As String
    Private m_ElementId As ElementId ' ID Du MEP Pièce (Part de la famille chargée )
    Private m_Image As Drawing.Image
    Private m_ImageBitmap As Drawing.Bitmap

    Public Property Index() As Integer
        Get
            Return m_Index
        End Get
        Set(ByVal value As Integer)
            m_Index = value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return m_Key
        End Get
        Set(ByVal value As String)
            m_Key = value
        End Set
    End Property
    ''' <summary>
    ''' Each pipe subclass constructor writes this, and a later assignment replaces that name
    ''' without any check.
    ''' </summary>
    Public Property PipeTypeName() As String
        Get
            Return m_PipeTypeName
        End Get
        Set(ByVal value As String)
            m_PipeTypeName = value
        End Set
    End Property
    Public Property GroupTypeName() As String
        Get
            Return m_GroupTypeName
        End Get
        Set(ByVal value As String)
            m_GroupTypeName = value
        End Set
    End Property

    Public Property GroupType() As RoutingPreferenceRuleGroupType
        Get
            Return m_GroupType
        End Get

        Set(ByVal value As RoutingPreferenceRuleGroupType)
            m_GroupType = value
        End Set
    End Property

    Public Property MEPPartId() As ElementId
        Get
            Return m_MEPPartId
        End Get
        Set(ByVal value As ElementId)
            m_MEPPartId = value
        End Set
    End Property
    ''' <summary>
    ''' Position du fitting dans la ruleCollection. Lors d'une suppression de l'Objet Fitting.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IndexRule() As Integer
        Get
            ' As on the duct side, the value is kept as given and is not renumbered here when
            ' rules are deleted.
            Return m_IndexRule
        End Get
        Set(ByVal value As Integer)
            m_IndexRule = value
        End Set
    End Property

    Public Property FamilySymbol() As FamilySymbol
        Get
            Return m_FamilySymbol
        End Get
        Set(ByVal value As FamilySymbol)
            m_FamilySymbol = value
        End Set
    End Property

    Public Property FamilyName() As String
        Get
            Return m_FamilyName
        End Get
        Set(ByVal value As String)
            m_FamilyName = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As Image)
            m_Image = value
        End Set
    End Property

    ''' <summary>
    ''' Independent of Image, because each property has its own field and neither getter builds its
    ''' value from the other.
    ''' </summary>
    Public Property ImageBitmap() As Bitmap
        Get
            Return m_ImageBitmap
        End Get
        Set(ByVal value As Bitmap)
            m_ImageBitmap = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            ' Name, FamilyName and Description are stored side by side with no link between them.
            m_Name = value
        End Set
    End Property

    Public Property ElementId() As ElementId
        Get
            Return m_ElementId
        End Get
        Set(ByVal value As ElementId)
            m_ElementId = value
        End Set
    End Property
End Class
