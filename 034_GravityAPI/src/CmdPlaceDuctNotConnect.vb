' Revit external command that delegates to PlaceDucts.ExecuteCmd with False as the last argument,
' its only difference from CmdPlaceDuctAndConnect, which passes True.
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI

''' <summary>
''' Manual transaction mode leaves all transaction handling to PlaceDucts.ExecuteCmd.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdPlaceDuctNotConnect
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Return PlaceDucts.ExecuteCmd(CommandData, Message, Elements, False)
    End Function

    ''' <summary>
    ''' The command is greyed out when no document is open or a family document is active.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument IsNot Nothing Then
            Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
        Else
            Return False
        End If
    End Function

End Class
