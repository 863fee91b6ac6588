Option Compare Text
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB

Public Class SupportSelectionFilter : Implements ISelectionFilter
    Public Sub New()

    End Sub

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement
        ' Only elements whose category id is -2001350 are tested. Every element of that category
        ' is assumed to be a FamilyInstance.
        If element.Category IsNot Nothing AndAlso element.Category.Id.Value = -2001350 Then
            Dim Fis As FamilyInstance = CType(element, FamilyInstance)
            Return IsSupportType(Fis.Symbol)
        Else

            Return False
        End If
    End Function

    ''' <summary>
    ''' References are never filtered; only AllowElement restricts the pick.
    ''' </summary>
    Public Function AllowReference(refer As Reference, point As XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

    ''' <summary>
    ''' Api_Type is read first. When it is missing or not SUPX, parameters named Api_Type are
    ''' scanned, and the last one decides. Comparisons ignore case under Option Compare Text.
    ''' </summary>
    Private Function IsSupportType(Fis As FamilySymbol) As Boolean
        Dim vFamilySymbol As FamilySymbol = Fis
        Dim vParameter As Parameter
        Dim vParameterSet As ParameterSet = Fis.Parameters
        Dim _bl As Boolean


        vParameter = vFamilySymbol.LookupParameter("Api_Type")
        If vParameter IsNot Nothing Then
            _bl = (vParameter.AsString() = "SUPX")
        End If

        If Not _bl Then
            For Each pf As Parameter In vParameterSet
                If pf.Definition.Name = "Api_Type" Then
                    _bl = (pf.AsValueString() = "SUPX")
                End If
            Next
        End If

        Return _bl
    End Function

End Class
