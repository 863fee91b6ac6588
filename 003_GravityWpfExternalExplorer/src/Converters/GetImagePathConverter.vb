Imports Gravity.Wpf.External.Explorer.Shared.DataProviders
Imports System.Globalization

Namespace Converters
	''' <summary>
	''' Convertis le titre en chemin local d'image source
	''' </summary>
	Public Class GetImagePathConverter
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
			' Same guard as GetImageConverter: any exception, including a Nothing value, turns
			' into UnsetValue so the target keeps its fallback.
			Try

				' Gives whatever GetImageLocalPath returns for the value's text, a path rather
				' than the URI GetImageConverter produces.
				Return ImageFilePathProvider.GetImageLocalPath(value.ToString())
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
			' No reverse mapping exists. Nothing goes back to the source.
			Return Nothing
		End Function
	End Class
End Namespace
