' Converters for the data-item views: a multi-value converter builds a header text from a filter
' name and item and selection counts, and the others map values to Booleans or Visibility. Option
' Compare Text makes string comparisons in this file case-insensitive. Apart from
' DataRecordConverter, whose ConvertBack returns False, every ConvertBack here throws.
Option Compare Text
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data

Namespace Converters
Public Class SelectedDataItemsConverter
    Implements IMultiValueConverter

    ''' <summary>
    ''' Expects at least four values: a filter name, an optional selected object, an Integer item
    ''' count, and a fourth value whose presence alone adds a selection suffix. Example: ("Tools",
    ''' Nothing, 3, x) gives "Tools - (3) - (3 Sélectionnés)", and a count of 1 gives the singular
    ''' "Sélectionné".
    ''' </summary>
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim nameTypeFiltre As String = values(0).ToString
        Dim selectedObject As String = String.Empty
        If Not values(1) Is Nothing Then
            selectedObject = values(1).ToString
        End If

        Dim ItemsCount As Integer = CType(values(2), Integer)
        Dim strResult As String = String.Empty
        ' Only whether the fourth binding resolved matters; its value is never read, and the
        ' suffix count reuses values(2).
        If values(3) IsNot DependencyProperty.UnsetValue Then
            If CType(values(2), Integer) = 1 Then
                strResult = " - (" & values(2).ToString & " Sélectionné)"
            Else
                strResult = " - (" & values(2).ToString & " Sélectionnés)"
            End If
        End If
        Dim res As String
        ' When there is a selected object, it is inserted after the filter name, e.g. "Tools
        ' Hammer - (3)".
        If selectedObject = String.Empty Then
            res = nameTypeFiltre & " - (" & ItemsCount.ToString & ")" & strResult
        Else
            res = nameTypeFiltre & " " & selectedObject & " - (" & ItemsCount.ToString & ")" & strResult
        End If

        Return res
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class


Public Class DataRecordConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' True only when the value is a ViewModels.FamilyItem; Nothing and any other type give
        ' False.
        If value IsNot Nothing AndAlso TypeOf value Is ViewModels.FamilyItem Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return False
    End Function
End Class

Public Class ItemsCountConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' True for a positive count; zero and negative counts give False.
        Return CType(value, Integer) > 0
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class

Public Class VisibilityConverter
    Implements IValueConverter

    Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' A byte is cast straight to the WPF Visibility enum, where 0 is Visible, 1 is Hidden and
        ' 2 is Collapsed, but 0 is replaced by the converter parameter. Example: 2 gives
        ' Collapsed, and 0 with parameter Hidden gives Hidden.
        Dim value = CType(values, Byte)
        Dim parm = CType(parameter, Visibility)
        Dim result = CType(value, Visibility)
        If value = 0 Then
            result = parm
        End If

        Return result
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
Public Class BooleanToVisibilityConverter
    Implements IValueConverter

    Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        Dim value = CType(values, Boolean)
        ' False maps to Hidden rather than Collapsed, so the element keeps its layout space.
        Return IIf(value, Visibility.Visible, Visibility.Hidden)
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
Public Class TypeItemConverter
    Implements IValueConverter

    Public Function Convert(values As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' Only SousCategorie nodes are Visible; Classification, Categorie and any other type stay
        ' Collapsed.
        Dim result As Visibility = Visibility.Collapsed


        Select Case True
            Case TypeOf values Is ViewModels.Classification
                result = Visibility.Collapsed
            Case TypeOf values Is ViewModels.Categorie
                result = Visibility.Collapsed
            Case TypeOf values Is ViewModels.SousCategorie
                result = Visibility.Visible
        End Select

        Return result
    End Function
    Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
End Namespace
