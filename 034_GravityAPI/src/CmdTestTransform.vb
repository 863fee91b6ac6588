' Runs the shared CsTransformUtils.MakeRotationAtPointPlusTranslation routine and returns
' Succeeded. The command passes it nothing from the Revit session, so any effect comes from that
' routine alone. The class has no IExternalCommandAvailability, so no availability check applies.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common


<TransactionAttribute(TransactionMode.Manual)> _
<RegenerationAttribute(RegenerationOption.Manual)> _
<JournalingAttribute(JournalingMode.NoCommandData)> _
Public Class CmdTestTransform : Implements IExternalCommand
    Public Function Execute(ByVal CommandData As Autodesk.Revit.UI.ExternalCommandData, _
                               ByRef Message As String, _
                               ByVal Elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result _
    Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As UIApplication = CommandData.Application

        Gravity.API.Common.CsTransformUtils.MakeRotationAtPointPlusTranslation()

        Return Result.Succeeded
    End Function

End Class
