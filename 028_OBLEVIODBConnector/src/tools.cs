using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

namespace OBLEVIO.Tools
{
    /// <summary>
    /// Helpers the connectors share: SQL literals and lists, culture-independent numbers, images
    /// from streams and unit conversions. The conversion values are the ones TripCon (m_Tools)
    /// uses.
    /// </summary>
    public static class tools
    {
        public const double nmToKm = 1.852;
        public const double knToKmh = 1.852;
        public const double knToMs = 0.5144444;
        public const double hPaToTorr = 1.0 / 1.333224;
        public const double meterToFeet = 1.0 / 0.3048;
        public const double meterToFaden = 1.0 / 1.8288;

        /// <summary>
        /// The decimal separator of the current culture.
        /// </summary>
        public static string DecSep
        {
            get { return CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator; }
        }

        /// <summary>
        /// A text as SQL literal in single quotes, quotes inside doubled; null gives NULL.
        /// </summary>
        public static string SQLStr(string value)
        {
            if (value == null) { return "NULL"; }
            return "'" + value.Replace("'", "''") + "'";
        }

        /// <summary>
        /// The texts as a comma-separated list of SQL literals for IN (...).
        /// </summary>
        public static string SQLListToString(List<string> values)
        {
            return string.Join(", ", values.Select(v => SQLStr(v)));
        }

        /// <summary>
        /// The IDs as a comma-separated list for IN (...).
        /// </summary>
        public static string SQLListIdToString(List<int> ids)
        {
            return string.Join(",", ids);
        }

        /// <summary>
        /// A number with a dot as decimal separator, as SQL needs it.
        /// </summary>
        public static string DblToStr(double value)
        {
            return value.ToString(CultureInfo.InvariantCulture);
        }

        public static string DecToStr(decimal value)
        {
            return value.ToString(CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Trimmed text; null gives an empty text.
        /// </summary>
        public static string myTrim(string value)
        {
            return (value ?? string.Empty).Trim();
        }

        public static string ByteArrayToHexString(byte[] bytes)
        {
            StringBuilder sb = new StringBuilder();
            if (bytes != null)
            {
                foreach (byte b in bytes) { sb.Append(b.ToString("X2")); }
            }
            return sb.ToString();
        }

        /// <summary>
        /// The picture in the stream, or null when there is none or it is no picture.
        /// </summary>
        public static Bitmap GetImageFromStream(Stream stream)
        {
            if (stream == null || stream.Length == 0) { return null; }
            try
            {
                stream.Position = 0;
                return new Bitmap(stream);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Wind speed in knots as Beaufort force (0 to 12).
        /// </summary>
        public static double getWindspeedAsBft(double knots)
        {
            double[] limits = { 1, 4, 7, 11, 17, 22, 28, 34, 41, 48, 56, 64 };
            int bft = 0;
            while (bft < limits.Length && knots >= limits[bft]) { bft++; }
            return bft;
        }

        public static double celsiusToFahrenheit(double celsius)
        {
            return celsius * 1.8 + 32.0;
        }
    }

    /// <summary>
    /// The extension forms of the tools the connectors call on values.
    /// </summary>
    public static class toolsExtensions
    {
        public static string SQLStr(this string value) { return tools.SQLStr(value); }
        public static string SQLListIdToString(this List<int> ids) { return tools.SQLListIdToString(ids); }
        public static string DblToStr(this double value) { return tools.DblToStr(value); }
        public static string DblToStr(this decimal value) { return tools.DecToStr(value); }
        public static string DecToStr(this decimal value) { return tools.DecToStr(value); }
    }
}
