' Exercises XYZ vector arithmetic and Transform creation on fixed values. Every result stays
' local, and the command always returns Succeeded.
#Region "Imports"
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Structure
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
#End Region

<Autodesk.Revit.Attributes.Transaction(TransactionMode.Manual),
     Autodesk.Revit.Attributes.Regeneration(RegenerationOption.Manual),
     Autodesk.Revit.Attributes.Journaling(JournalingMode.UsingCommandData)>
Public Class CmdXyzAndTransform
    Implements IExternalCommand

    Public Function Execute(CommandData As ExternalCommandData, ByRef Message As String, Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim revit As UIApplication = CommandData.Application
        Dim app As Autodesk.Revit.Creation.Application = revit.Application.Create

        Dim p As New XYZ(2, 5, -7.5)
        Dim q As New XYZ(1, 2, 3)
        Dim qm As New XYZ(1, 4, 5)
        Dim qd As New XYZ(0, 1, -1)

        ' r = (2,5,-7.5) + (1,4,5) = (3,9,-2.5). p is then set to the same sum, so p.DistanceTo(r)
        ' later gives 0.
        Dim r As XYZ = p + qm
        p = p + qm
        Dim s As XYZ = q - qm
        Dim t As XYZ = qm + qd
        ' qm becomes (1,5,4), u returns to (1,4,5), and qd becomes (-1,-5,-4).
        qm = qm + qd
        Dim u As XYZ = qm - qd
        qd = qm.Negate

        qm = qm.Negate
        qm = qm.Multiply(2)
        qm.Divide(2)
        ' After the negate and doubling, qm is (-2,-10,-8). Normalize gives the unit vector along
        ' qd, so the angle is 0, the dot product is |qd| = √42 ≈ 6.48, and the cross product is
        ' zero.
        qm = qm.Normalize

        Dim qml As Double = qd.GetLength
        Dim qmd As Double = p.DistanceTo(r)
        Dim angle As Double = qm.AngleTo(qd)
        Dim resbool As Boolean = qm.IsZeroLength
        Dim def As Double = qm.DotProduct(qd)
        Dim cross As XYZ = qm.CrossProduct(qd)

        Dim gravity As XYZ = XYZ.Zero
        Dim vx As XYZ = XYZ.BasisX
        Dim vy As XYZ = XYZ.BasisY
        ' A quarter turn about X maps r to (3,2.5,9). A translation by X gives (4,9,-2.5).
        ' Reflecting in the plane x = 0 gives (-3,9,-2.5).
        Dim T1 As Transform = Transform.CreateRotationAtPoint(vx, Math.PI / 2, gravity)
        Dim S1 As XYZ = T1.OfPoint(r)
        Dim T2 As Transform = Transform.CreateTranslation(vx)
        Dim S2 As XYZ = T2.OfPoint(r)
        Dim T3 As Transform = Transform.CreateReflection(Plane.CreateByNormalAndOrigin(vx, vy))
        Dim S3 As XYZ = T3.OfPoint(r)
        ' A pure translation has determinant 1, so the inverse branch is taken.
        Dim det As Double = T2.Determinant
        If (0.0001 < det) Then
            Dim inv As Transform = T2.Inverse
        End If

        ' T1 * T2 applies T2 first and then T1.
        Dim ea As Transform = T1 * T2
        T1.Multiply(T2)
        T2.ScaleBasis(2)

        Return Result.Succeeded

    End Function

End Class
