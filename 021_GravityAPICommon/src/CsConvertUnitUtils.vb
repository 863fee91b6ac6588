' Converts lengths and points between Revit's internal length unit (feet) and a chosen
' UnitDisplayType. It also formats XYZ coordinates as comma-joined text, converts angles between
' radians and degrees, and reads enum Description attributes. The point and string helpers send
' each axis through ConvertValueFromInternalUnits, so they share its fallback of 0 for unsupported
' unit types. ConvertValueDocumentUnits uses the document's own length display setting instead of
' a UnitDisplayType.
Imports System.ComponentModel
Imports Autodesk.Revit.DB

Public Class CsConvertUnitUtils

    ''' <summary>
    ''' Millimeters, Centimeters, Meters and Feet (and the names that share their values) convert;
    ''' any other UnitType returns 0, not the input.
    ''' Example: 1 internal foot gives 304.8 mm.
    ''' </summary>
    Public Shared Function ConvertValueFromInternalUnits(ByVal Value As Double, Optional ByVal UnitType As UnitDisplayType = UnitDisplayType.Millimeters) As Double
        Dim Result As Double = 0

        Select Case UnitType
            Case UnitDisplayType.Millimeters
                Result = UnitUtils.ConvertFromInternalUnits(Value, UnitTypeId.Millimeters)
            Case UnitDisplayType.Centimeters
                Result = UnitUtils.ConvertFromInternalUnits(Value, UnitTypeId.Centimeters)
            Case UnitDisplayType.Meters
                Result = UnitUtils.ConvertFromInternalUnits(Value, UnitTypeId.Meters)
            Case UnitDisplayType.Feet
                Result = UnitUtils.ConvertFromInternalUnits(Value, UnitTypeId.Feet)
        End Select

        Return Result
    End Function

    ''' <summary>
    ''' This mirrors ConvertValueFromInternalUnits, but UnitType has no default here. Example: 1000
    ''' Millimeters gives about 3.2808 feet, and an unsupported UnitType gives 0.
    ''' </summary>
    Public Shared Function ConvertValueToInternalUnits(ByVal Value As Double, ByVal UnitType As UnitDisplayType) As Double
        Dim Result As Double = 0

        Select Case UnitType
            Case UnitDisplayType.Millimeters
                Result = UnitUtils.ConvertToInternalUnits(Value, UnitTypeId.Millimeters)
            Case UnitDisplayType.Centimeters
                Result = UnitUtils.ConvertToInternalUnits(Value, UnitTypeId.Centimeters)
            Case UnitDisplayType.Meters
                Result = UnitUtils.ConvertToInternalUnits(Value, UnitTypeId.Meters)
            Case UnitDisplayType.Feet
                Result = UnitUtils.ConvertToInternalUnits(Value, UnitTypeId.Feet)
        End Select

        Return Result
    End Function

    Public Shared Function ConvertValueDocumentUnits(ByVal Value As Double, ByVal document As Document) As Double

        ' This reads the unit the project uses to display lengths. Example: if lengths display in
        ' meters, 0.5 internal feet returns 0.1524.
        Dim formatOptions As FormatOptions = document.GetUnits().GetFormatOptions(SpecTypeId.Length)

        Return UnitUtils.ConvertFromInternalUnits(Value, formatOptions.GetUnitTypeId)
    End Function

    ''' <summary>
    ''' Example: 30.48 cm returns 1 foot.
    ''' </summary>
    Public Shared Function ConvertCmToFeet(ByVal Value As Double) As Double
        Return UnitUtils.ConvertToInternalUnits(Value, UnitTypeId.Centimeters)
    End Function
    ''' <summary>
    ''' Example: 304.8 mm returns 1 foot.
    ''' </summary>
    Public Shared Function ConvertmmToFeet(ByVal Value As Double) As Double
        Return UnitUtils.ConvertToInternalUnits(Value, UnitTypeId.Millimeters)
    End Function

    Public Shared Function ConvertOriginToString(ByVal Origin As XYZ, ByVal UnitType As UnitDisplayType) As String
        Dim Result As String = String.Empty

        ' Each component uses the default ToString, so the decimal separator follows the current
        ' culture while the separator between components is always a comma.
        Result = ConvertValueFromInternalUnits(Origin.X, UnitType).ToString & "," & ConvertValueFromInternalUnits(Origin.Y, UnitType).ToString & "," & ConvertValueFromInternalUnits(Origin.Z, UnitType).ToString

        Return Result
    End Function

    Public Shared Function ConvertOriginToString(ByVal Location As XYZ, ByVal Origin As XYZ, ByVal UnitType As UnitDisplayType) As String
        Dim Result As String = String.Empty

        ' Subtracting before converting gives Location relative to Origin. Example: Location
        ' (2,0,0) and Origin (1,0,0) in Millimeters gives "304.8,0,0".
        Result = (ConvertValueFromInternalUnits(Location.X - Origin.X, UnitType).ToString & "," & ConvertValueFromInternalUnits(Location.Y - Origin.Y, UnitType).ToString & "," & ConvertValueFromInternalUnits(Location.Z - Origin.Z, UnitType).ToString)

        Return Result
    End Function

    Public Shared Function ConvertXYZToCentimeters(ByVal Value As XYZ) As XYZ

        Dim XYZPoint As XYZ = Value

        ' Example: a point at 1 foot on X becomes X = 30.48. The returned XYZ holds centimeter
        ' numbers, not internal feet.
        Return New XYZ(UnitUtils.ConvertFromInternalUnits(XYZPoint.X, UnitTypeId.Centimeters), UnitUtils.ConvertFromInternalUnits(XYZPoint.Y, UnitTypeId.Centimeters), UnitUtils.ConvertFromInternalUnits(XYZPoint.Z, UnitTypeId.Centimeters))

    End Function

    Public Shared Function ConvertXYZToCentimeters(ByVal Value As Object) As XYZ

        ' The cast requires an XYZ, and the work is passed to the typed overload.
        Dim XYZPoint As XYZ = CType(Value, XYZ)

        Return CsConvertUnitUtils.ConvertXYZToCentimeters(XYZPoint)

    End Function

    Public Shared Function ConvertCoordToString(ByVal Coordonate As XYZ, ByVal UnitType As UnitDisplayType) As String

        Dim Result As String = String.Empty

        Result = ConvertValueFromInternalUnits(Coordonate.X, UnitType).ToString & "," & ConvertValueFromInternalUnits(Coordonate.Y, UnitType).ToString & "," & ConvertValueFromInternalUnits(Coordonate.Z, UnitType).ToString

        Return Result
    End Function

    Public Shared Function ConvertCoordToUnitType(ByVal Coordonate As XYZ, ByVal UnitType As UnitDisplayType) As XYZ
        ' The returned XYZ holds display-unit numbers, so passing it back into internal-unit Revit
        ' calls would scale it again.
        Return New XYZ(ConvertValueFromInternalUnits(Coordonate.X, UnitType), ConvertValueFromInternalUnits(Coordonate.Y, UnitType), ConvertValueFromInternalUnits(Coordonate.Z, UnitType))
    End Function

    Public Shared Function ConvertRadianToDegrees(ByVal Radians As Double) As Double
        ' Example: Math.PI radians gives 180.
        Return Radians * (180 / Math.PI)
    End Function

    Public Shared Function ConvertRadianToDegrees(ByVal Radians As Double, ByVal Digits As Integer) As Double
        ' Math.Round without a MidpointRounding argument rounds halves to the even digit.
        Return Math.Round(ConvertRadianToDegrees(Radians), Digits)
    End Function

    Public Shared Function ConvertDegreeToRadian(ByVal Degrees As Double) As Double
        ' Example: 90 degrees gives Math.PI / 2.
        Return Degrees / (180 / Math.PI)
    End Function

    Public Shared Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        ' The field is found by the constant's name, so the value must be a defined member of its
        ' enum.
        Dim Fi As Reflection.FieldInfo = EnumConstant.[GetType]().GetField(EnumConstant.ToString())
        Dim Attributes() As DescriptionAttribute = CType(Fi.GetCustomAttributes(GetType(DescriptionAttribute), False), Global.System.ComponentModel.DescriptionAttribute())

        ' Without a Description attribute, the member name is returned. For example,
        ' ReportMessageTypes.None gives "None".
        If Attributes.Length > 0 Then
            Return Attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If
    End Function

End Class
