Imports Gravity.Wpf.External.Explorer.Shared.DataProviders
Imports System.Globalization

Namespace Converters
	''' <summary>
	''' Convertis le titre en URI d'image source
	''' </summary>
	Public Class GetImageConverter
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
		Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
			' Any failure returns UnsetValue, so the binding uses its FallbackValue or the
			' property default instead of failing. A Nothing value is one such failure, because
			' ToString throws.
			Try

				' Any object is accepted and is looked up by its ToString text.
				Return ImageFilePathProvider.GetImageLocalUri(value.ToString())
			Catch ex As Exception
				Return System.Windows.DependencyProperty.UnsetValue
			End Try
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
		Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
			' Returns Nothing instead of throwing. A binding that pushes back hands the source
			' Nothing.
			Return Nothing
		End Function
	End Class
End Namespace
