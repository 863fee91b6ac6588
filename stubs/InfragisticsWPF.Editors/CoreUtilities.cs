// Stand-in for Infragistics.CoreUtilities (Infragistics WPF): the value conversion an editor's converter calls.
using System;
using System.Globalization;

namespace Infragistics
{
    public static class CoreUtilities
    {
        /// <summary>The value converted to the target type; to a string through the format and provider.</summary>
        public static object ConvertDataValue(object value, Type targetType, IFormatProvider formatProvider, string format)
        {
            if (value == null || targetType == null || targetType.IsInstanceOfType(value)) return value;
            if (targetType == typeof(string))
                return value is IFormattable f ? f.ToString(format, formatProvider) : value.ToString();
            Type t = Nullable.GetUnderlyingType(targetType) ?? targetType;
            return Convert.ChangeType(value, t, formatProvider ?? CultureInfo.CurrentCulture);
        }
    }
}
