// Stand-in for Infragistics.Windows.Editors.ValueConstraint (InfragisticsWPF.Editors): holds the limits
// set on it and checks a value against them.
using System;
using System.Globalization;

namespace Infragistics.Windows.Editors
{
    public class ValueConstraint
    {
        public object MinInclusive { get; set; }
        public object MaxInclusive { get; set; }
        /// <summary>False refuses a null value; null or true accepts it.</summary>
        public bool? Nullable { get; set; }

        /// <summary>True when value converts to targetType and lies within MinInclusive..MaxInclusive
        /// (each limit is checked only when set). A null value is accepted unless Nullable is false.</summary>
        public bool Validate(object value, Type targetType)
        {
            if (value == null || value == DBNull.Value) return Nullable != false;
            object v;
            try { v = ConvertTo(value, targetType); }
            catch (Exception) { return false; }
            if (!(v is IComparable c)) return true;
            try
            {
                if (MinInclusive != null && c.CompareTo(ConvertTo(MinInclusive, v.GetType())) < 0) return false;
                if (MaxInclusive != null && c.CompareTo(ConvertTo(MaxInclusive, v.GetType())) > 0) return false;
            }
            catch (Exception) { return false; }
            return true;
        }

        internal static object ConvertTo(object value, Type targetType)
        {
            if (targetType == null || targetType.IsInstanceOfType(value)) return value;
            Type t = System.Nullable.GetUnderlyingType(targetType) ?? targetType;
            return Convert.ChangeType(value, t, CultureInfo.CurrentCulture);
        }
    }
}
