' Finds the Windows ribbon button that matches a Revit API ribbon button. It walks every tab and
' panel of Revit's ribbon control and compares names. The first match wins, and Nothing is
' returned when none matches.
Imports Autodesk.Revit.UI
Imports Autodesk.Windows
Imports UIFramework

''' <summary>Convertir par une méthode interne un RibbonButton API Revit en RibbonButton Autodesk Windows</summary>
Friend Class SearchItemUIRevitButtonConverter
    Implements IUIRevitButtonConverter

    ''' <summary>Utilisation dans le SearchItem</summary>
    Public Function GetRibbonButton(item As Autodesk.Revit.UI.RibbonButton) As Autodesk.Windows.RibbonButton Implements IUIRevitButtonConverter.GetRibbonButton

        For Each ribTab As Autodesk.Windows.RibbonTab In RevitRibbonControl.RibbonControl.Tabs
            For Each ribPanel As Autodesk.Windows.RibbonPanel In ribTab.Panels
                For Each ribItem As Autodesk.Windows.RibbonItem In ribPanel.Source.Items
                    Dim ribButton As Autodesk.Windows.RibbonButton = TryCast(ribItem, Autodesk.Windows.RibbonButton)
                    If ribButton IsNot Nothing Then
                        ' Shared Equals compares the two strings by value and case-sensitively,
                        ' and it does not throw when either side is Nothing.
                        If Equals(ribItem.AutomationName, item.Name) Then
                            Return ribButton
                        End If
                    End If
                Next
            Next
        Next

        Return Nothing
    End Function
End Class
