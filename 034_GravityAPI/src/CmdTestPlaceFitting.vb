' Places a single pipe fitting inside one transaction. The fitting type is the first one whose
' family name contains _SymbolName; it is created at (1,0,0), given an Angle of 45 degrees and
' whichever of the d, d1 and d2 parameters it exposes, and then rotated about a line along the X
' axis from the origin. Any exception rolls the transaction back and returns Failed with the
' exception text in message; otherwise the Finally block commits. IsCommandAvailable limits the
' command to open project documents.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Gravity.API.Common

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.NoCommandData)>
Public Class CmdTestPlaceFitting
    Implements IExternalCommand
    Implements IExternalCommandAvailability

    Private Const bipDiameter = BuiltInParameter.RBS_PIPE_DIAMETER_PARAM
    Const _PipeType As String = "Tuyau d'alimentation JRG Sanipex MT - Multicouches"
    Const _SymbolName As String = "MAPI_ELW_MULTI"
    Const bipDiameterInner = BuiltInParameter.RBS_PIPE_INNER_DIAM_PARAM
    Const bipDiameterOuter = BuiltInParameter.RBS_PIPE_OUTER_DIAMETER

    ''' <summary>
    ''' Half the difference of outer and inner diameters in internal units, e.g. outer 0.10 and
    ''' inner 0.08 give 0.5 × 0.02 = 0.01.
    ''' </summary>
    Private Shared Function GetPipeThickness(pipe As Pipe) As Double
        Dim dIn As Double = pipe.Parameter(bipDiameterInner).AsDouble()
        Dim dOut As Double = pipe.Parameter(bipDiameterOuter).AsDouble()
        Return 0.5 * (dOut - dIn)
    End Function

    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiapp As UIApplication = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim ApplicationComposite As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim doc As Document = uidoc.Document
        ' Converts 22 from the default display unit to internal units; the same value is written
        ' to every size parameter below.
        Dim Offset As Double = CsConvertUnitUtils.ConvertValueToInternalUnits(22, UnitDisplayType.umd_default)
        Using tx As New Transaction(commandData.Application.ActiveUIDocument.Document)
            Try
                ' Everything up to the Finally commit runs inside this one transaction, so a
                ' failure at any step undoes the whole placement.
                tx.Start("Place Fintting")
                Dim fs = (New FilteredElementCollector(doc)).OfClass(GetType(FamilySymbol)).OfCategory(BuiltInCategory.OST_PipeFitting)

                ' FirstOrDefault yields Nothing when no family name contains _SymbolName; creating
                ' the instance then raises an exception, which leads to the rollback path.
                Dim fs1 = fs.Cast(Of FamilySymbol)() _
                    .FirstOrDefault(Function(e) e.Family.Name.Contains(_SymbolName))

                Dim ptOrigin As New XYZ(0D, 0D, 0D)
                Dim ptPlace As New XYZ(1D, 0D, 0D)
                ' Created at (1,0,0) in internal units as a non-structural instance.
                Dim instance As FamilyInstance = doc.Create.NewFamilyInstance(ptPlace, fs1, Autodesk.Revit.DB.Structure.StructuralType.NonStructural)

                ' Angle is set to π/4, i.e. 45 degrees; if the family has no Angle parameter, the
                ' call on Nothing throws and the transaction is rolled back.
                Dim AngleParam As Autodesk.Revit.DB.Parameter = instance.LookupParameter("Angle")
                Dim NewAngle As Double = Math.PI / 4
                AngleParam.Set(NewAngle)
                ' Families with d get d and, if present, d1; families without d get d1 and then
                ' d2, but d2 only when d1 exists.
                Dim Dp As Autodesk.Revit.DB.Parameter = instance.LookupParameter("d")
                If Dp IsNot Nothing Then
                    instance.LookupParameter("d").Set(Offset)
                    If instance.LookupParameter("d1") IsNot Nothing Then
                        instance.LookupParameter("d1").Set(Offset)
                    End If

                Else
                    If instance.LookupParameter("d1") IsNot Nothing Then
                        instance.LookupParameter("d1").Set(Offset)
                        If instance.LookupParameter("d2") IsNot Nothing Then
                            instance.LookupParameter("d2").Set(Offset)
                        End If
                    End If
                End If


                Dim mp As MEPModel = instance.MEPModel
                Dim connectorSet As ConnectorSet = mp.ConnectorManager.Connectors
                Dim connSize As Integer = connectorSet.Size
                'Rotation Angle
                Dim LocX As New XYZ(0, 0, 0)
                Dim LOcY As New XYZ(0, 0.5, 0.5)

                Dim LocZ As XYZ = LocX.CrossProduct(LOcY)
                ' This line is where we will rotate our element 'instance'
                Dim axis As Line = Line.CreateBound(ptOrigin, ptPlace)
                Dim recordAngle As Double = CsConvertUnitUtils.ConvertDegreeToRadian(45)
                Dim DegreaAng As Double = CsConvertUnitUtils.ConvertRadianToDegrees(recordAngle)
                ' With recordAngle = π/4, the rotation is π − π/4 = 3π/4, i.e. 135 degrees.
                ElementTransformUtils.RotateElement(doc, instance.Id, axis, Math.PI - recordAngle)
                Dim Mup = CsConnectorUtils.GetConnectorClosestTo(instance, ptOrigin)

            Catch ex As Exception
                ' After the rollback the status is no longer Started, so the Finally block skips
                ' Commit; Finally still runs before Result.Failed is returned.
                tx.RollBack()
                message &= ex.ToString
                Return Result.Failed
            Finally
                ' Commits only a transaction that is still open, so the success path is saved and
                ' a rolled-back one is left untouched.
                If tx.GetStatus() = TransactionStatus.Started Then
                    tx.Commit()
                End If
            End Try

        End Using


        Return Result.Succeeded
    End Function

    ''' <summary>
    ''' Returns False with no active document and in family documents, so the command runs only in
    ''' projects.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        Else
            Return applicationData.ActiveUIDocument.Document.IsFamilyDocument = False
        End If
    End Function
End Class
