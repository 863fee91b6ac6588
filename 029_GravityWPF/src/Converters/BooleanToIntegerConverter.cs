using System.Windows;
using System.Windows.Controls;

namespace Gravity.WPF.Converters
{
    using System;
    using System.Windows.Data;

    [ValueConversion(typeof(bool), typeof(int))]
    public class BooleanToIntegerConverter : IValueConverter
    {
        public BooleanToIntegerConverter()
        {
        }

        // Public
        #region Convert
        /// <summary>
        /// Return 1 if value is true
        /// Return 0 if value is false
        /// </summary>
        public object Convert(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // To ensure int will work
            if (targetType != typeof(int))
                throw new InvalidOperationException("La cible doit être un Integer");

            // Only an int target is accepted; any other target type throws. For example, true
            // gives 1 and false gives 0, returned boxed.
            return Microsoft.VisualBasic.Interaction.IIf(Microsoft.VisualBasic.CompilerServices.Conversions.ToBoolean(value), 1, 0);
        }

        /// <summary>
        /// Return True if value is 1
        /// Return False otherwise
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, System.Globalization.CultureInfo culture)
        {
            // Only exactly 1 maps back to true; 2 or -1 give false. A value that cannot be
            // converted to an integer throws InvalidCastException.
            return Microsoft.VisualBasic.Interaction.IIf(Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(value) == 1, true, false);
        }
        #endregion
    }
}
