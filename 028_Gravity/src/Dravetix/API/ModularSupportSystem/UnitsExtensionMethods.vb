Imports Autodesk.Revit.DB
Imports Dravetix.API.Common
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.Reflection

Namespace Dravetix.API.ModularSupportSystem
Public Module UnitsExtensionMethods

    <System.Runtime.CompilerServices.Extension()>
    Public Function MilimeterToCurrentUnit(ByVal ValueInMm As Double, doc As Document) As Double


        ' Converts through internal feet into the document's display length unit. Example: 1000 mm
        ' in a project set to metres gives 1.0.
        Dim unit = doc.GetUnits().GetFormatOptions(SpecTypeId.Length).GetUnitTypeId()
        ' ConvertFromInternalUnits expects decimal feet, so the millimetre input is turned into
        ' feet first. Passing millimetres straight in would make the result 304.8 times too large.
        Dim MilUnit As Double = UnitUtils.ConvertFromInternalUnits(ValueInMm.MilimeterToFeet, unit)


        Return MilUnit

    End Function

    ''' <summary>
    ''' Returns full precision. The overload with a decimals argument rounds the same value for
    ''' display.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToMilimeter(ByVal e As Double) As Double

        ' Revit stores lengths internally in decimal feet: 1 ft is 304.8 mm.
        Return UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Millimeters)

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToMilimeter(ByVal e As Double, decimals As Integer) As Double

        ' Math.Round without a MidpointRounding argument rounds halves to even. Example: 1 ft with
        ' 0 decimals gives 304.8, which rounds to 305.
        Return Math.Round(e.FeetToMilimeter(), decimals)

    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToCentimeter(ByVal e As Double) As Double

        ' Example: 1 ft gives 30.48 cm.
        Return UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Centimeters)

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToCentimeter(ByVal e As Double, decimals As Integer) As Double

        ' Example: 1 ft with 1 decimal gives 30.48, which rounds to 30.5.
        Return Math.Round(e.FeetToCentimeter(), decimals)

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function MilimeterToFeet(ByVal e As Double) As Double

        ' Inverse of FeetToMilimeter, turning a millimetre value into the internal feet that Revit
        ' geometry uses. Example: 304.8 mm gives 1.0.
        Return UnitUtils.ConvertToInternalUnits(e, UnitTypeId.Millimeters)

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function CentimeterToFeet(ByVal e As Double) As Double

        ' Example: 30.48 cm gives 1.0 ft.
        Return UnitUtils.ConvertToInternalUnits(e, UnitTypeId.Centimeters)

    End Function


    ''' <summary>
    ''' Each coordinate goes from internal feet through CsConvertUnitUtils for the chosen display
    ''' unit before rounding. The same point therefore prints different numbers for different units.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function XyzToString(ByVal e As XYZ, UnitType As UnitDisplayType) As String

        If e IsNot Nothing Then
            ' Rounded to 4 decimals, then formatted with at most 2. A null point yields "< null >"
            ' instead of throwing.
            Return String.Format("({0:0.##}, {1:0.##}, {2:0.##})", Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.X, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Y, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Z, UnitType), 4))
        End If
        Return "< null >"
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function UvToString(ByVal e As UV, UnitType As UnitDisplayType) As String
        If e IsNot Nothing Then
            ' Uses the same conversion, rounding and formatting as XyzToString, applied to the two
            ' components U and V.
            Return String.Format("({0:0.##}, {1:0.##})", Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.U, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.V, UnitType), 4))
        End If
        Return "< null >"
    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function PointToString(ByVal e As XYZ, UnitType As UnitDisplayType) As String

        If e IsNot Nothing Then
            ' Has the same body as XyzToString, so both give identical text for the same point and
            ' unit.
            Return String.Format("({0:0.##}, {1:0.##}, {2:0.##})", Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.X, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Y, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Z, UnitType), 4))
        End If
        Return "< null >"
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToUnit(ByVal e As Double, UnitType As UnitDisplayType, digits As Integer) As Double

        ' Starts at the Double default of 0 and keeps it when no Case matches. That is why an
        ' unhandled unit gives 0 instead of throwing.
        Dim value As Double
        ' Only millimetres and centimetres are handled; any other unit returns 0.
        Select Case UnitType
            Case UnitDisplayType.Milimeter
                ' Example: 0.5 ft with 1 digit gives 152.4 mm.
                value = Math.Round(UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Millimeters), digits)

            Case UnitDisplayType.Centimeter

                ' Example: 0.5 ft with 1 digit gives 15.24, which rounds to 15.2 cm.
                value = Math.Round(UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Centimeters), digits)

        End Select
        Return value
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function ToDegrees(ByVal e As Double, digits As Integer) As Double

        ' Example: Math.PI / 2 with 2 digits gives 90.
        Return Math.Round(e * 180 / Math.PI, digits)

    End Function
    ''' <summary>
    ''' Use the overload without digits when the angle feeds further calculation rather than
    ''' display.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToRadian(ByVal e As Double, digits As Integer) As Double

        ' Rounding radians loses precision: 90 with 2 digits gives 1.57.
        Return Math.Round(e * Math.PI / 180, digits)

    End Function
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToRadian(ByVal e As Double) As Double
        ' The result is not rounded. Example: 90 gives about 1.5708, which keeps precision for
        ' later geometry.
        Return e * Math.PI / 180
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Public Function GetEnumDescription(EnumConstant As [Enum]) As String

        ' Falls back to the member name when no Description is set. A value that is not a single
        ' named member, such as 3 for a bit-valued enum, has no field, and this throws.
        Dim fi As FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        ' Inherit is False, so only attributes declared on the enum field itself are read.
        Dim attributes() As DescriptionAttribute = DirectCast(fi.GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        If (attributes.Length > 0) Then
            ' When a Description is present, its text replaces the member name entirely.
            Return attributes(0).Description
        Else
            Return EnumConstant.ToString()
        End If

    End Function


End Module
End Namespace
