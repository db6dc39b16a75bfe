/*
 * Holds a process-wide translation table and time helpers shared by all connectors. setLanguage
 * replaces the table from a loaded list, and addTranslation adds single entries without
 * overwriting. GetText looks labels up and returns an empty string for unknown or _Invalid ids, so
 * report methods that call it depend on the table being loaded first. The time helpers convert to
 * the default zone and parse fourteen-digit UTC strings.
 */
using System;
using System.Collections.Generic;
using static DBAccess.SQLite;

namespace OBLEVIO.DBConnector
{
    public class converter
    {
        /// <summary>
        /// Fourteen characters, year down to second, with no separators; UtcStringToDateTime checks
        /// input length against this.
        /// </summary>
        public const string TimeFormat = "yyyyMMddHHmmss";
        private static Dictionary<def.eLabelID, string> ht_Translation = new Dictionary<def.eLabelID, string>();
        
        /// <summary>
        /// Computed when the class is first used. It is public and writable, so any change affects
        /// every later conversion.
        /// </summary>
        public static TimeZoneInfo defaultTimeZone = findTimeZone("W. Europe Standard Time", "Europe/Berlin");

        /// <summary>
        /// The zone by its Windows ID, else by its IANA ID (Mono, Linux), else the local zone.
        /// </summary>
        private static TimeZoneInfo findTimeZone(params string[] ids)
        {
            foreach (string id in ids)
            {
                try { return TimeZoneInfo.FindSystemTimeZoneById(id); }
                catch (TimeZoneNotFoundException) { }
                catch (InvalidTimeZoneException) { }
            }
            return TimeZoneInfo.Local;
        }

        public static string GetText(def.eLabelID LabelID)
        {
            string ReturnValue = string.Empty;
            if (LabelID != def.eLabelID._Invalid && ht_Translation.ContainsKey(LabelID))
            {
                ReturnValue = ht_Translation[LabelID];
            }
            return ReturnValue;
        }

        internal static void setLanguage(List<def.DV_Translation> lst)
        {
            ht_Translation.Clear();
            foreach (def.DV_Translation itm in lst)
            {
                // Dictionary.Add throws on a duplicate LabelID, leaving the table with only the
                // entries added before it.
                ht_Translation.Add((def.eLabelID)itm.LabelID, itm.Label);
            }
        }

        internal static void addTranslation(string label, def.eLabelID labelid)
        {
            // An existing entry wins: a second call with the same id keeps the first label.
            if (!ht_Translation.ContainsKey(labelid))
            {
                ht_Translation.Add(labelid, label);
            }
        }

        public static DateTime convertDateTime(DateTime baseDateTime)
        {
            // ToUniversalTime treats an Unspecified kind as local time, so the result depends on
            // the machine's zone unless the input is Utc.
            return TimeZoneInfo.ConvertTimeFromUtc(baseDateTime.ToUniversalTime(), defaultTimeZone);
        }

        public static DateTime UtcStringToDateTime(string value)
        {
            if (!string.IsNullOrEmpty(value))
            {
                // Any length other than 14, and also null or empty input, falls through to the
                // current UTC time.
                if (value.Length.Equals(TimeFormat.Length))
                {
                    // All zeros marks a missing value. It returns a fixed placeholder date instead
                    // of reaching the DateTime constructor, which would reject month and day 0.
                    if (value.Equals("00000000000000"))
                    {
                        return new DateTime(1999, 12, 31);
                    }
                    // threats the string value as utc format
                    var year = int.Parse(value.Substring(0, 4));
                    var month = int.Parse(value.Substring(4, 2));
                    var day = int.Parse(value.Substring(6, 2));
                    var hour = int.Parse(value.Substring(8, 2));
                    var minute = int.Parse(value.Substring(10, 2));
                    var second = int.Parse(value.Substring(12, 2));
                    // Non-digit characters make int.Parse throw, and out-of-range parts make this
                    // constructor throw; neither is caught here.
                    return new DateTime(year, month, day, hour, minute, second, DateTimeKind.Utc);
                }
            }
            return DateTime.UtcNow;
        }
    }
}
