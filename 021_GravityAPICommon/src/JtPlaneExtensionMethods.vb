Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB

Public Module JtPlaneExtensionMethods

  <Extension()>
  Function SignedDistanceTo(plane As Autodesk.Revit.DB.Plane, p As XYZ) As Double
    Dim v = p - plane.Origin
    ' A positive result means p lies on the side the normal points toward.
    Return plane.Normal.DotProduct(v)
  End Function

  <Extension()>
  Function ProjectOnto(plane As Autodesk.Revit.DB.Plane, p As XYZ) As XYZ
    Dim d = SignedDistanceTo(plane, p)
    ' This moves p back along the normal by d. For example, with origin 0, normal Z and p (1,2,5),
    ' d is 5, giving (1,2,0).
    Return p - d * plane.Normal
  End Function

  <Extension()>
  Function ProjectInto(plane As Autodesk.Revit.DB.Plane, p As XYZ) As UV
    Dim q = ProjectOnto(plane, p)
    Dim v = q - plane.Origin
    ' Local coordinates are measured from Origin along XVec and YVec.
    Dim x = v.DotProduct(plane.XVec)
    Dim y = v.DotProduct(plane.YVec)
    Return New UV(x, y)
  End Function
End Module
