' Converts lengths between Revit's internal feet and millimetres, centimetres or the document's
' length unit. It also converts angles between radians and degrees, formats XYZ and UV points as
' text and reads an enum constant's Description attribute. Most helpers make a single UnitUtils
' call, either ConvertToInternalUnits into feet or ConvertFromInternalUnits out of feet, and the
' rounding overloads wrap the plain call in Math.Round. The point formatters pass each coordinate
' to CsConvertUnitUtils along with a UnitDisplayType. No state is kept between calls.
Imports System.ComponentModel
Imports Autodesk.Revit.DB

Public Module UnitsExtensionMethods

#Region "Milimeters function"
    ''' <summary>
    '''   Convert Millimeters to the document's length unit
    ''' </summary>
    Public Function MilimeterToCurrentUnit(ValueInMm As Double, doc As Document) As Double
        ' Reads the display unit the document uses for the Length spec.
        Dim unitTypeId As ForgeTypeId = doc.GetUnits().GetFormatOptions(SpecTypeId.Length).GetUnitTypeId()
        ' Goes through feet first, so 304.8 mm becomes 1 ft, then 0.3048 when the document shows
        ' metres.
        Return UnitUtils.ConvertFromInternalUnits(MilimeterToFeet(ValueInMm), unitTypeId)
    End Function
#End Region


#Region "Milimeters function"
    ''' <summary>
    '''   Convert Feets to Millimeters
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToMilimeter(e As Double) As Double
        ' Internal lengths are decimal feet, so 1 gives 304.8.
        Return UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Millimeters)
    End Function

    ''' <summary>
    '''   Convert Feets to Millimeters
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToMilimeter(e As Double, decimals As Integer) As Double
        Dim res As Double = FeetToMilimeter(e)
        ' Math.Round rounds midpoints to even by default, so 2.5 with 0 decimals gives 2.
        Return Math.Round(res, decimals)
    End Function

#End Region

#Region "cENTIMETERS function"

    ''' <summary>
    '''   Convert Feets to Centimeters
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToCentimeter(e As Double) As Double
        ' 1 ft gives 30.48.
        Return UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Centimeters)
    End Function


    ''' <summary>
    '''   Convert Feets to Centimeters
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToCentimeter(e As Double, decimals As Integer) As Double
        Dim res As Double = FeetToCentimeter(e)
        Return Math.Round(res, decimals)
    End Function
#End Region


#Region "Milliimetres To Feet"


    ''' <summary>
    '''   Convert Millimeters to Feets
    ''' </summary>
    ''' <param name="e"> Milimeras </param>
    ''' <returns> Feets </returns>
    <Runtime.CompilerServices.Extension()>
    Public Function MilimeterToFeet(e As Double) As Double
        ' 1000 mm gives about 3.2808 ft.
        Return UnitUtils.ConvertToInternalUnits(e, UnitTypeId.Millimeters)
    End Function


    ''' <summary>
    '''   Convert Centimeters to Feets
    ''' </summary>
    ''' <param name="e"> Centimeters </param>
    ''' <returns> Feets </returns>
    <Runtime.CompilerServices.Extension()>
    Public Function CentimeterToFeet(e As Double) As Double
        Return UnitUtils.ConvertToInternalUnits(e, UnitTypeId.Centimeters)
    End Function
#End Region

#Region "XYZ,UV points To String "

    ''' <summary>
    '''   XYZ to String
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function XyzToString(e As XYZ, Optional UnitType As UnitDisplayType = UnitDisplayType.Millimeters) As String
        ' Each coordinate is rounded to four places, and then "0.##" shows at most two, so
        ' 12.34567 prints as 12.35 using the current culture's decimal separator.
        Return If(e Is Nothing, "< null >", String.Format("({0:0.##}, {1:0.##}, {2:0.##})", Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.X, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Y, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Z, UnitType), 4)))
    End Function
    ''' <summary>
    '''   XYZ to internal units
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function XyzToInternalUnits(e As XYZ, InputUnitTypeId As ForgeTypeId) As XYZ
        ' Each component goes from InputUnitTypeId to feet, so (1000, 0, 0) in millimetres gives
        ' about (3.2808, 0, 0).
        Return New XYZ(UnitUtils.ConvertToInternalUnits(e.X, InputUnitTypeId), UnitUtils.ConvertToInternalUnits(e.Y, InputUnitTypeId), UnitUtils.ConvertToInternalUnits(e.Z, InputUnitTypeId))
    End Function

    ''' <summary>
    '''   UV to String
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function UvToString(e As UV, UnitType As UnitDisplayType) As String
        ' Same formatting as XyzToString, with two components and no default unit.
        Return If(e Is Nothing, "< null >", String.Format("({0:0.##}, {1:0.##})", Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.U, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.V, UnitType), 4)))
    End Function

    ''' <summary>
    '''   Pointto String
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function PointToString(e As XYZ, Optional UnitType As UnitDisplayType = UnitDisplayType.Millimeters) As String
        ' Gives the same text as XyzToString.
        Return If(e Is Nothing, "< null >", String.Format("({0:0.##}, {1:0.##}, {2:0.##})", Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.X, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Y, UnitType), 4), Math.Round(CsConvertUnitUtils.ConvertValueFromInternalUnits(e.Z, UnitType), 4)))
    End Function
#End Region

    ''' <summary>
    '''   Feet to centimeters or milimeters
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function FeetToUnit(e As Double, UnitType As UnitDisplayType, digits As Integer) As Double
        Dim x = 0.0
        ' Aliases such as Mm and Cm share these values and match here; every other unit, Meters
        ' and Feet included, returns 0.0.
        Select Case UnitType
            Case UnitDisplayType.Millimeters
                x = Math.Round(UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Millimeters), digits)

            Case UnitDisplayType.Centimeters
                ' 1 ft with 1 digit gives 30.5.
                x = Math.Round(UnitUtils.ConvertFromInternalUnits(e, UnitTypeId.Centimeters), digits)
        End Select
        Return x
    End Function

    ''' <summary>
    '''   Radian to Degres
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToDegrees(e As Double, digits As Integer) As Double
        ' Math.PI / 2 with 2 digits gives 90.
        Return Math.Round(e * 180 / Math.PI, digits)
    End Function


    ''' <summary>
    ''' DEGREE TO RADIAN
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function ToRadian(e As Double, digits As Integer) As Double
        ' 180 with 4 digits gives 3.1416.
        Return Math.Round((e * Math.PI) / 180, digits)
    End Function


    <System.Runtime.CompilerServices.Extension()>
    Public Function ToRadian(e As Double) As Double
        ' Unrounded overload.
        Return (e * Math.PI) / 180
    End Function

    ''' <summary>
    ''' GET ENUM DESCRIPTION
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetEnumDescription(ByVal EnumConstant As [Enum]) As String
        ' Looks up the field named by the constant; a value with no matching name makes fi
        ' Nothing, and the next call throws.
        Dim fi As Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        Dim attributes() As DescriptionAttribute = CType(
     fi.GetCustomAttributes(GetType(DescriptionAttribute), False),
      DescriptionAttribute())
        ' Falls back to the constant's name when no Description attribute is present.
        Return If((attributes.Length > 0), attributes(0).Description, EnumConstant.ToString())
    End Function
End Module
