Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

''' <summary>
''' Runs, at Idling, the request the properties pane made: Apply writes the values edited in the
''' pane back to the one selected family instance, in one transaction: per branch the K value
''' ("K1".."K4", in the parameter's own unit) and the union type ("X1_TypeUnion".."X4_TypeUnion"),
''' then Inverse, the fitting-type flag and Angle where the element has them.
''' </summary>
Public Class GravityPropertiesRequesHandler

    Public Shared Sub Execute(ByVal UiApp As UIApplication, ByVal Request As Gravity.API.UI.Dockable.RequestId_Properties)
        If Request <> Gravity.API.UI.Dockable.RequestId_Properties.Apply Then Return
        Dim Pane As Gravity.API.UI.Dockable.DockPageProperties = GravityApplication.DockPage_Properties
        If Pane Is Nothing OrElse UiApp.ActiveUIDocument Is Nothing Then Return

        Dim Doc As Document = UiApp.ActiveUIDocument.Document
        Dim Ids = UiApp.ActiveUIDocument.Selection.GetElementIds()
        If Ids.Count <> 1 Then Return
        Dim Fis As FamilyInstance = TryCast(Doc.GetElement(Ids.First()), FamilyInstance)
        If Fis Is Nothing Then Return

        Using t As New Transaction(Doc, "Gravity Propriétés")
            t.Start()
            If Pane.BranchColl IsNot Nothing Then
                For Each Branch As Gravity.API.Parameter.Tools.ElementBranchItem In Pane.BranchColl
                    Dim pK As Autodesk.Revit.DB.Parameter = Fis.LookupParameter("K" & Branch.Index.ToString())
                    If pK IsNot Nothing AndAlso Not pK.IsReadOnly AndAlso pK.StorageType = StorageType.Double Then
                        pK.Set(UnitUtils.ConvertToInternalUnits(Branch.K, pK.GetUnitTypeId()))
                    End If
                    SetInteger(Fis, "X" & Branch.Index.ToString() & "_TypeUnion", CInt(Branch.X_TypeUnion))
                Next
            End If
            ' The element stores these Yes/No values as 1/0; the pane reads them negated (-1 = True).
            If Pane.AsInverse Then
                If Not SetInteger(Fis, "Inverse", If(Pane.Inverse, 1, 0)) Then SetInteger(Fis, "Inversé", If(Pane.Inverse, 1, 0))
            End If
            If Pane.AsTypeFitting AndAlso Not String.IsNullOrEmpty(Pane.TypeFittingLabel) Then SetInteger(Fis, Pane.TypeFittingLabel, If(Pane.TypeFitting, 1, 0))
            If Pane.AsAngle Then
                Dim pA As Autodesk.Revit.DB.Parameter = Fis.LookupParameter("Angle")
                If pA IsNot Nothing AndAlso Not pA.IsReadOnly Then pA.Set(UnitUtils.ConvertToInternalUnits(Pane.Angle, pA.GetUnitTypeId()))
            End If
            t.Commit()
        End Using
    End Sub

    Private Shared Function SetInteger(ByVal e As Element, ByVal Name As String, ByVal Value As Integer) As Boolean
        Dim p As Autodesk.Revit.DB.Parameter = e.LookupParameter(Name)
        If p Is Nothing OrElse p.IsReadOnly OrElse p.StorageType <> StorageType.Integer Then Return False
        Return p.Set(Value)
    End Function

End Class
