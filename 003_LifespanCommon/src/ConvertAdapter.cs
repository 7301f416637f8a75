/*
 * Turns loosely typed values into typed ones, mostly without throwing on bad input. The parsing
 * conversions first pass the value through ToString, which maps null to an empty string, and then
 * call the type's TryParse with the current culture. A failed parse gives the type's zero, except
 * in ToDateTime, which gives the current time. The nullable forms give null for null or empty
 * input and otherwise hand the value to the framework's Convert class.
 */
using System;

namespace Lifespan.Common
{
    public static class ConvertAdapter
    {
        public static uint ToUint(object value)
        {
            uint output;
            // On failure TryParse sets output to 0, so "abc", "" and "-1" all give 0, since a
            // negative number is out of range for uint.
            uint.TryParse(ToString(value), out output);

            return output;
        }

        public static float ToFloat(object value)
        {
            float output;
            float.TryParse(ToString(value), out output);

            return output;
        }

        public static double ToDouble(object value)
        {
            double d;
            if (!Double.TryParse(ToString(value), out d))
                return 0;

            return d;
        }

        public static bool ToBoolean(object value)
        {
            bool aBool;
            string strValue = ToString(value);

            // The checks run in this order: "1" or "-1"; then any other text that parses as a
            // nonzero int, so "2" gives true; then "0"; and last bool.TryParse, which accepts
            // "true" or "false" in any case. Anything else, including "", gives false.
            if (strValue == "1" || strValue == "-1")
                return true;

            if (ToInt32(strValue) != 0)
                return true;

            if (strValue == "0")
                return false;

            if (!bool.TryParse(strValue, out aBool))
                return false;

            return aBool;
        }

        public static bool? ToNullableBoolean(object value)
        {
            if (value == null)
                return null;

            if (String.IsNullOrEmpty(ToString(value)))
                return null;

            // Non-empty values go to Convert.ToBoolean, so they follow the framework's rules
            // rather than those of ToBoolean above.
            return Convert.ToBoolean(value);
        }

        public static decimal ToDecimal(object value)
        {
            decimal output;
            if (!decimal.TryParse(ToString(value), out output))
                return new Decimal(0);

            return output;
        }

        public static short ToInt16(object value)
        {
            short output;
            if (!short.TryParse(ToString(value), out output))
                return 0;

            return output;
        }

        public static int ToInt32(object value)
        {
            int output;
            if (!int.TryParse(ToString(value), out output))
                return 0;

            return output;
        }

        public static long ToInt64(object value)
        {
            long output;
            if (!long.TryParse(ToString(value), out output))
                return 0;

            return output;
        }

        public static DateTime ToDateTime(object value)
        {
            DateTime output;
            // Unparseable or empty text gives the current local time, not a zero or minimum date.
            if (!DateTime.TryParse(ToString(value), out output))
                return DateTime.Now;

            return output;
        }

        public static DateTime? ToNullableDateTime(object value)
        {
            if (value == null)
                return null;

            if (String.IsNullOrEmpty(ToString(value)))
                return null;

            return Convert.ToDateTime(value);
        }

        public static string ToString(object value)
        {
            if (value == null)
                return String.Empty;

            // Convert.ToString formats numbers and dates with the current culture, which is the
            // same culture the TryParse calls above read with.
            return Convert.ToString(value);
        }

        public static byte[] ToByteArray(object value)
        {
            try
            {
                // A cast of anything other than a byte array throws and gives an empty array. A
                // null value casts without error and comes back as null.
                return (byte[])value;
            }
            catch
            {
                return new byte[0];
            }
        }

        public static string BooleanToYesNo(bool value)
        {
            if (value == true)
                return "Yes";

            return "No";
        }

        public static bool YesNoToBoolean(string value)
        {
            // Only the exact text "Yes" gives true; "yes", "YES", null or anything else gives
            // false.
            return (value == "Yes");
        }
    }
}
