/*
 * Maps a value, read through Visual Basic ToBoolean, to Visible when true and to Hidden, never
 * Collapsed, when false, so the element keeps its layout space; ConvertBack reverses the mapping.
 */
namespace Gravity.WPF.Converters
{
    using System;
    using System.Windows.Data;

    public class BooleanToVisibilityConverter : IValueConverter
    {
        public BooleanToVisibilityConverter()
        {
        }

        // Public
        #region Convert
        public object Convert(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            return Microsoft.VisualBasic.Interaction.IIf(Microsoft.VisualBasic.CompilerServices.Conversions.ToBoolean(value), System.Windows.Visibility.Visible, System.Windows.Visibility.Hidden);
        }

        public object ConvertBack(object value, System.Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Visible has underlying value 0 and yields true; Hidden (1) and Collapsed (2) yield
            // false.
            return Microsoft.VisualBasic.Interaction.IIf(Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(value) == 0, true, false);
        }
        #endregion
    }
}
