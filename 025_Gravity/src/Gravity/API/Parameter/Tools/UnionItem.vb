' Plain data holder that pairs a display title with a union type from
' CsFittingParameterEnum.TypesUnion; both properties store and return their backing fields without
' checks.
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB

Imports Gravity.WPF.IfcTools
Imports Gravity.WIN.Common
Imports Gravity.WPF

Namespace Gravity.API.Parameter.Tools


Public Class UnionItem


  Private m_Title As String
  Public Property Title() As String
    Get
      Return Me.m_Title
    End Get
    Set(ByVal value As String)
      Me.m_Title = value
    End Set
  End Property

  ''' <summary>
  ''' Holds the enum's zero value until it is assigned.
  ''' </summary>
  Private m_TypeUnion As Enumeration.CsFittingParameterEnum.TypesUnion
  Public Property TypeUnion() As Enumeration.CsFittingParameterEnum.TypesUnion
    Get
      Return Me.m_TypeUnion
    End Get
    Set(ByVal value As Enumeration.CsFittingParameterEnum.TypesUnion)
      Me.m_TypeUnion = value
    End Set
  End Property

End Class


End Namespace
