' Turns the bound value into True when it is a FamilyItem and False otherwise, for use as a
' one-way type test in bindings.
Imports Gravity.Wpf.External.Explorer.ViewModels
Namespace Converters
	Public Class DataRecordConverter
		Implements System.Windows.Data.IValueConverter


		Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
			' TypeOf already yields False for Nothing, so the null check only makes that case
			' explicit; objects of types derived from FamilyItem also give True.
			If value IsNot Nothing AndAlso TypeOf (value) Is FamilyItem Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
			Return False
		End Function
	End Class
End Namespace
