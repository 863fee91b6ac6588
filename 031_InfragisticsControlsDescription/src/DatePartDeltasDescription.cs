/*
 * Carries six date-part amounts as double values on a Description: date, month, year, hours,
 * minutes and seconds. Each setter stores its value and then calls MarkDirty with the property's
 * own name, which matches the keys in DatePartDeltasDescriptionMetadata, while ClientName gives
 * each property a lower-case client name.
 */
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
namespace Infragistics.Controls.Description
{
    [DontHide]
    [DontObfuscate]
    public class DatePartDeltasDescription : Description
    {
        /// <summary>
        /// The backing fields start at 0, so an unset part reads as 0.
        /// </summary>
        double _date;
        double _month;
        double _year;
        double _hours;
        double _minutes;
        double _seconds;
		
		public DatePartDeltasDescription()
        {
        }

        /// <summary>
        /// Returns the same DatePartDeltas name that the metadata class registers the constructor
        /// and the table under.
        /// </summary>
        public virtual string Type
        {
            get
            {
                return "DatePartDeltas";
            }
        }

        [ClientName("date")]
        public double Date
        {
            get
            {
                return _date;
            }
            set
            {
                // No range or change check: negative or fractional values are stored as given, and
                // MarkDirty runs even when the new value equals the old one.
                _date = value;
                MarkDirty("Date");
            }
        }

        [ClientName("month")]
        public double Month
        {
            get
            {
                return _month;
            }
            set
            {
                _month = value;
                MarkDirty("Month");
            }
        }

        [ClientName("year")]
        public double Year
        {
            get
            {
                return _year;
            }
            set
            {
                _year = value;
                MarkDirty("Year");
            }
        }

        [ClientName("hours")]
        public double Hours
        {
            get
            {
                return _hours;
            }
            set
            {
                _hours = value;
                MarkDirty("Hours");
            }
        }

        [ClientName("minutes")]
        public double Minutes
        {
            get
            {
                return _minutes;
            }
            set
            {
                _minutes = value;
                MarkDirty("Minutes");
            }
        }

        [ClientName("seconds")]
        public double Seconds
        {
            get
            {
                return _seconds;
            }
            set
            {
                _seconds = value;
                MarkDirty("Seconds");
            }
        }
    }
}
