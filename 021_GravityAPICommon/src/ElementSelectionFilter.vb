' Selection filters that Revit's pick methods call on each candidate element, then on each
' reference. One admits only elements whose category id equals a single fixed value. The other
' admits pipe and duct curves outright, and certain fitting, accessory and fixture categories only
' when the instance has at least one connector. Both accept every reference once the element
' passes.
Option Compare Text
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Public Class ElementConnectorSelectionFilter
    Implements ISelectionFilter
    Public Function AllowElement(ByVal element As Autodesk.Revit.DB.Element) As Boolean Implements Autodesk.Revit.UI.Selection.ISelectionFilter.AllowElement
        ' An element without a category is rejected before its id is read.
        If element.Category IsNot Nothing AndAlso element.Category.Id.Value = -2007000 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True if the family name matches any of three fixed names; Option Compare Text makes the
    ''' match case-insensitive.
    ''' </summary>
    Private Function IsUnionType(ByVal Fis As FamilySymbol) As Boolean
        Return Fis.Family.Name = "GBT_PEHD_SMIR_P" Or Fis.Family.Name = "GBT_PEHD_MES771_P" Or Fis.Family.Name = "GBT_PEHD_BR400_P"
    End Function
    Public Function AllowReference(ByVal refer As Autodesk.Revit.DB.Reference, ByVal point As Autodesk.Revit.DB.XYZ) As Boolean Implements Autodesk.Revit.UI.Selection.ISelectionFilter.AllowReference
        ' you could put some limitations on the selectable references here
        Return True ' any reference is good as result
    End Function
End Class
Public Class ElementWithConnectorSelectionFilter
    Implements ISelectionFilter
    Public Function AllowElement(ByVal element As Autodesk.Revit.DB.Element) As Boolean Implements Autodesk.Revit.UI.Selection.ISelectionFilter.AllowElement
        If element.Category IsNot Nothing Then
            Select Case CType(element.Category.Id.Value, BuiltInCategory)
                Case BuiltInCategory.OST_Sprinklers, _
                     BuiltInCategory.OST_PipeAccessory, _
                     BuiltInCategory.OST_PipeFitting, _
                     BuiltInCategory.OST_PlumbingFixtures, _
                     CType(-2000140, BuiltInCategory)
                    Dim CM As Autodesk.Revit.DB.ConnectorManager
                    Dim fis As Autodesk.Revit.DB.FamilyInstance
                    ' Implicit cast to FamilyInstance, which the matched categories are expected
                    ' to be.
                    fis = element
                    CM = fis.MEPModel.ConnectorManager
                    ' Instances with no connector manager or zero connectors fall through to
                    ' False.
                    If CM IsNot Nothing AndAlso CM.Connectors.Size > 0 Then
                        Return True
                    End If
                Case BuiltInCategory.OST_DuctAccessory, _
                     BuiltInCategory.OST_DuctFitting
                    Dim CM As Autodesk.Revit.DB.ConnectorManager
                    Dim fis As Autodesk.Revit.DB.FamilyInstance
                    fis = element
                    CM = fis.MEPModel.ConnectorManager
                    If CM IsNot Nothing AndAlso CM.Connectors.Size > 0 Then
                        Return True
                    End If
                ' Curves are accepted without a connector check.
                Case BuiltInCategory.OST_PipeCurves, _
                     BuiltInCategory.OST_DuctCurves
                    Return True
            End Select
        End If
        ' Reached for uncategorized elements, other categories and connectorless instances.
        Return False
    End Function

    Public Function AllowReference(ByVal refer As Autodesk.Revit.DB.Reference, ByVal point As Autodesk.Revit.DB.XYZ) As Boolean Implements Autodesk.Revit.UI.Selection.ISelectionFilter.AllowReference
        ' you could put some limitations on the selectable references here
        Return True ' any reference is good as result
    End Function
End Class
