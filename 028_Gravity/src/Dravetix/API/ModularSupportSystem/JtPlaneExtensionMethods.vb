Imports Autodesk.Revit.DB

Namespace Dravetix.API.ModularSupportSystem
Public Module JtPlaneExtensionMethods

    '' <summary>
    '' Signed distance of the given point from this plane.
    '' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function SignedDistanceTo(ByVal plane As Plane, ByVal p As XYZ) As Double
        ' Positive on the side the normal points to. Example: origin 0, normal (0,0,1), point
        ' (1,2,3) gives 3.
        Dim v As XYZ = p - plane.Origin
        Return plane.Normal.DotProduct(v)
    End Function

    '' <summary>
    '' Project a 3D XYZ point onto this plane.
    '' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ProjectOnto(ByVal plane As Plane, ByVal p As XYZ) As XYZ
        Dim d As Double = plane.SignedDistanceTo(p)
        Return p - d * plane.Normal
    End Function

    '' <summary>
    '' Project a 3D XYZ point into this plane's 2D coordinate system.
    '' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ProjectInto(ByVal plane As Plane, ByVal p As XYZ) As UV

        Dim q As XYZ = plane.ProjectOnto(p)
        Dim o As XYZ = plane.Origin

        Dim v As XYZ = q - o

        ' Coordinates run along XVec and YVec from the origin, so any offset along the normal does
        ' not affect them.
        Dim x As Double = v.DotProduct(plane.XVec)
        Dim y As Double = v.DotProduct(plane.YVec)

        Return New UV(x, y)
    End Function

End Module
End Namespace
