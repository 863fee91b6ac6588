' Supplies WPF binding converters for the family browser. One passes a value through and maps a
' Boolean back to a header visibility word, one flags symbol rows, and one picks a tooltip by row
' type. Each looks only at the bound object, and the record converters ignore edits sent back from
' the view.
Imports System.Windows.Data
Imports System.Globalization
Imports Autodesk.Revit.DB
Imports WpfControls = System.Windows.Controls

Public Class VisibilityHeaderConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        ' Passes the bound value through unchanged; only the reverse direction translates.
        Return value

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        ' True yields "Default" and False yields "Hidden".
        Return IIf(CBool(value), "Default", "Hidden")

    End Function
End Class

Public Class DataRecordConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        ' Only DataSymbolItem rows give True; family rows, other objects and Nothing give False.
        If value IsNot Nothing AndAlso TypeOf (value) Is DataSymbolItem Then
            Return True
        End If
        Return False

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Return False

    End Function
End Class

Public Class ToolTipRecordConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        If value IsNot Nothing Then

            If TypeOf (value) Is DataFamilyItem Then
                ' Family rows get a two-line hint: pick a symbol in the list below, and
                ' double-click to collapse or expand the row.
                Return "Sélectionnez un symbole dans la liste sous-jacente..." & vbNewLine & "Double Click pour Réduire/Augmenter le champ..."
            ElseIf TypeOf (value) Is DataSymbolItem Then
                Return "Double-Click pour placer ce Symbole"
            End If

        End If

        ' Nothing, or any object that is neither a family nor a symbol row, falls back to an
        ' ellipsis.
        Return "..."

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack

        Return False

    End Function
End Class
