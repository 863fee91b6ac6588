' Reports the active project location in one TaskDialog: the project position at the internal
' origin, the site location and the project base point. The command only reads the model, so it
' opens no transaction even though its mode is Manual. If no project position exists at the
' origin, it shows a notice and cancels before building the report.
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.ApplicationServices

<Autodesk.Revit.Attributes.TransactionAttribute(Autodesk.Revit.Attributes.TransactionMode.Manual)> _
Public Class CmdProjectLocation : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData, _
                             ByRef message As String, _
                             ByVal elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result _
    Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Application = uiApp.Application
        Dim doc As Document = uiDoc.Document

        Dim projLoc As ProjectLocation = doc.ActiveProjectLocation
        Dim position As New XYZ()

        ' The base point is formatted before the position check, so this lookup runs even when the
        ' command later cancels.
        Dim ProjPointPosition As String = Gravity.API.Common.UnitsExtensionMethods.PointToString(BasePoint.GetProjectBasePoint(doc).Position, Gravity.API.Common.UnitDisplayType.Metric)

        Dim projPos As XYZ = New XYZ(0, 0, 0)
        ' The position is queried at the internal origin (0,0,0), and every offset below refers to
        ' that point.
        Dim pp As ProjectPosition = projLoc.GetProjectPosition(projPos)

        If pp Is Nothing Then
            TaskDialog.Show("Position", "Pas de position de projet dans le point d'origine.")
            Return Result.Cancelled
        End If

        Dim mesg As String = "Informations sur l'emplacement actuel du projet :" + vbLf

        mesg += vbLf + vbTab + "Position du point d'origine :"
        ' ProjectPosition gives lengths in internal feet, so each goes through FeetToCentimeter,
        ' and the angle goes through ToDegrees.
        mesg += vbLf + vbTab + vbTab + "Angle: " + Gravity.API.Common.UnitsExtensionMethods.ToDegrees(pp.Angle, 2).ToString()
        mesg += vbLf + vbTab + vbTab + "Décalage Est-Ouest: " + Gravity.API.Common.UnitsExtensionMethods.FeetToCentimeter(pp.EastWest).ToString()
        mesg += vbLf + vbTab + vbTab + "Élévation: " + Gravity.API.Common.UnitsExtensionMethods.FeetToCentimeter(pp.Elevation).ToString()
        mesg += vbLf + vbTab + vbTab + "Décalage nord-sud: " + Gravity.API.Common.UnitsExtensionMethods.FeetToCentimeter(pp.NorthSouth).ToString()

        Dim sl As SiteLocation = projLoc.GetSiteLocation()

        mesg += vbNewLine

        mesg += vbLf + vbTab + "Site location:"
        ' SiteLocation stores latitude and longitude in radians, so dividing by π/180 gives
        ' degrees. For example, 0.7854 becomes about 45.
        mesg += vbLf & vbTab & vbTab & "Latitude: " & sl.Latitude / (Math.PI / 180) & "��"
        mesg += vbLf & vbTab & vbTab & "Longitude: " & sl.Longitude / (Math.PI / 180) & "��"
        mesg += vbLf + vbTab + vbTab + "Elévation: " + Gravity.API.Common.UnitsExtensionMethods.FeetToCentimeter(sl.Elevation).ToString()
        ' The time zone is printed as its raw double value.
        mesg += vbLf + vbTab + vbTab + "TimeZone: " + sl.TimeZone.ToString()

        mesg += vbNewLine

        mesg += vbLf + vbTab + "Project BasePoint:"
        mesg += vbLf + vbTab + vbTab + "Position: " + ProjPointPosition

        TaskDialog.Show("Revit", mesg)

        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Returns False with no active document, and otherwise True only for documents that are not
    ''' family documents.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, _
                                       ByVal selectedCategories As CategorySet) As Boolean _
Implements IExternalCommandAvailability.IsCommandAvailable

        If Not IsNothing(applicationData.ActiveUIDocument) Then
            IsCommandAvailable = (Not applicationData.ActiveUIDocument.Document.IsFamilyDocument())
        Else
            Return False
        End If

    End Function

End Class
