' Pairs an external command instance, given at construction, with a public path string field.
Imports Autodesk.Revit.UI

Namespace Gravity.API.ModularSupportSystem
    Public Class SavedStateObject
        Public _Path As String
        Public _instance As IExternalCommand

        Public Sub New(ByVal instance As IExternalCommand)
            _instance = instance
        End Sub
    End Class


End Namespace
