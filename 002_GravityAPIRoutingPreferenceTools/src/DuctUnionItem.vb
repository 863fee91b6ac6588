' ==============================================================
' Classe représentant un Élément de routage de canal raccord Union.
' ==============================================================
Public Class DuctUnionItem
    Inherits DuctFittingItem

    Private m_TypeUnion As TypeUnion

    ''' <summary>
    ''' Only DuctTypeName is set here, from the curve type name; TypeUnion keeps its default until
    ''' the property is assigned.
    ''' </summary>
    Sub New(sCurveTypeName As String)
        DuctTypeName = sCurveTypeName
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
