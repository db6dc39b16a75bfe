using System;
using OBLEVIO.DBConnector;

namespace FuelReport
{
    /// <summary>
    /// The converter's time conversions in the form Program calls them, as extension methods.
    /// </summary>
    internal static class ConverterExtensions
    {
        public static DateTime convertDateTime(this DateTime baseDateTime)
        {
            return converter.convertDateTime(baseDateTime);
        }

        public static DateTime UtcStringToDateTime(this string value)
        {
            return converter.UtcStringToDateTime(value);
        }
    }
}
