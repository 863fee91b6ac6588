Namespace Converters
	''' <summary>
	''' Inverts value that we gives.
	''' </summary>
	Public Class ReverseBooleanConverter
		Implements System.Windows.Data.IValueConverter

		''' <summary>
		''' Modifies the source data before passing it to the target for display in the UI.
		''' </summary>
		''' <param name="value">The source data being passed to the target.</param>
		''' <param name="targetType">The type of to convert to.</param>
		''' <param name="parameter">An optional parameter to be used in the converter logic.</param>
		''' <param name="culture">The culture of the converter.</param>
		''' <returns>
		''' The value to be passed to the target dependency property.
		''' </returns>
		Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
			' CBool(Nothing) is False, so Nothing gives True. A string is parsed by CBool, and
			' text it cannot read throws InvalidCastException.
			Return Not CBool(value)
		End Function

		''' <summary>
		''' Modifies the target data before passing it to the source object.  This method is called only in TwoWay bindings.
		''' </summary>
		''' <param name="value">The target data being passed to the source.</param>
		''' <param name="targetType">The type of to convert to.</param>
		''' <param name="parameter">An optional parameter to be used in the converter logic.</param>
		''' <param name="culture">The culture of the converter.</param>
		''' <returns>
		''' The value to be passed to the source object.
		''' </returns>
		Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
			' The same inversion applies in both directions. A TwoWay binding therefore
			' round-trips: True becomes False and back to True.
			Return Not CBool(value)
		End Function
	End Class
End Namespace
