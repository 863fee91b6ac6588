''' <summary>
''' Declares one conversion from a Revit UI ribbon button to an Autodesk.Windows ribbon button.
''' </summary>
Interface IUIRevitButtonConverter

    Function GetRibbonButton(ByVal item As Autodesk.Revit.UI.RibbonButton) As Autodesk.Windows.RibbonButton

End Interface
