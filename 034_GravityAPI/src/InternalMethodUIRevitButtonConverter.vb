''' <summary>
''' Reaches the Autodesk.Windows ribbon button behind a Revit UI button by invoking its non-public
''' instance method getRibbonButton through reflection, returning Nothing when the result is not
''' that type.
''' </summary>
Class InternalMethodUIRevitButtonConverter
Implements IUIRevitButtonConverter

    Function GetRibbonButton(ByVal item As Autodesk.Revit.UI.RibbonButton) As Autodesk.Windows.RibbonButton Implements IUIRevitButtonConverter.GetRibbonButton
        Return TryCast(item.[GetType]().GetMethod("getRibbonButton", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(item, Nothing), Autodesk.Windows.RibbonButton)
    End Function
End Class
