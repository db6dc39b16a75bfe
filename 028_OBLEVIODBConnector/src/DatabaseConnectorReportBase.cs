/*
 * Serves as the base for report connectors, adding lazily loaded configuration values and labels
 * plus helpers that turn stored translations, air pressure, wind and distance into report text.
 * Each property loads its value from the database on first read and keeps it in a private field,
 * so later reads need no query. The int? fields count as loaded once they are set, while a label
 * is loaded again whenever the cached string is still empty. getReportMainTranslation and
 * getReportSubTranslation take the language from those properties and read a fixed label-ID range
 * through loadReportTranslation. getRichtung maps degrees to one of 16 compass labels, and
 * getFormattedWind uses it for averaged wind readings.
 */
using static DBAccess.SQLite;
using OBLEVIO.Tools;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace OBLEVIO.DBConnector
{
    /// <summary>
    /// Grundstruktur für alle DBConnectoren, die Reports anbieten...
    /// </summary>
    public class DatabaseConnectorReportBase : DatabaseConnectorBase
    {
        #region Members

        /// <summary>
        /// Cached label texts; null or empty means not loaded yet.
        /// </summary>
        private string labelSkipper;
        private string labelCrew;
        private string labelSailYacht;
        private string labelMotorYacht;
        /// <summary>
        /// Cached configuration values; null means not loaded, and any loaded value, 0 included, is
        /// kept for the lifetime of the object.
        /// </summary>
        private int? configLastSkipper;
        private int? configLastship;
        private int? configMainlang;
        private int? configSublang;

        #endregion
     
        #region Ctor

        public DatabaseConnectorReportBase() : base()
        {
        }

        public DatabaseConnectorReportBase(string fn_Database) : base(fn_Database)
        {
        }

        #endregion

        #region Props

        protected int getLastSkipper
        {
            get
            {
                // Read from the configuration once; every later read returns the cached number.
                if (!configLastSkipper.HasValue) { configLastSkipper = loadConfigI(def.eConfig.LastSkipper); }
                return configLastSkipper.Value;
            }
        }

        protected int getLastship
        {
            get
            {
                if (!configLastship.HasValue) { configLastship = loadConfigI(def.eConfig.LastShip); }
                return configLastship.Value;
            }
        }

        int getMainlang
        {
            get
            {
                if (!configMainlang.HasValue)
                {
                    // A stored main language of 0 falls back to getLanguage: a stored 0 with
                    // getLanguage 2 gives 2, and that 2 is cached.
                    int lang = getLanguage;
                    int crewLang = loadConfigI(def.eConfig.CrewReportMainLanguage);
                    if (crewLang == 0) { crewLang = lang; }
                    configMainlang = crewLang;
                }

                return configMainlang.Value; 
            }
        }

        int getSublang
        {
            get
            {
                 // No fallback here: a stored 0 is cached and used as the language ID as it is.
                 if (!configSublang.HasValue) { configSublang = loadConfigI(def.eConfig.CrewReportSubLanguage); }
                return configSublang.Value; 
            }
        }


        protected string getLabelSkipper
        {
            get 
            {
                // If loadLabel returns an empty string, it is called again on every read, because
                // emptiness is the not-loaded marker.
                if (string.IsNullOrEmpty(labelSkipper)) { labelSkipper = loadLabel(def.eLabelID.CrewReport_0016); } 
                return labelSkipper; 
            }
        }

        protected string getLabelCrew
        {
            get
            {
                if (string.IsNullOrEmpty(labelCrew)) { labelCrew = loadLabel(def.eLabelID.CrewReport_0017); }
                return labelCrew;
            }
        }

        protected string getLabelSailYacht
        {
            get
            {
                if (string.IsNullOrEmpty(labelSailYacht)) { labelSailYacht = loadLabel(def.eLabelID.YachtType_SY); }
                return labelSailYacht;
            }
        }

        protected string getLabelMotorYacht
        {
            get
            {
                if (string.IsNullOrEmpty(labelMotorYacht)) { labelMotorYacht = loadLabel(def.eLabelID.YachtType_MY); }
                return labelMotorYacht;
            }
        }

        #endregion

        #region Methods

        public List<def.DV_Translation> getReportMainTranslation()
        {
            // Label IDs 48000 to 48014, both ends included by BETWEEN, in the main report
            // language.
            return loadReportTranslation(getMainlang, 48000, 48014);
        }

        public List<def.DV_Translation> getReportSubTranslation()
        {
            // Same range in the sub language, which has no fallback, so a stored 0 is queried as
            // language 0.
            return loadReportTranslation(getSublang, 48000, 48014);
        }

        public List<def.DV_Translation> loadReportTranslation(int betweenFrom, int betweenTo)
        {
            // Uses the current getLanguage for the given ID range.
            return loadReportTranslation(getLanguage, betweenFrom, betweenTo);
        }

        public List<def.DV_Translation> loadReportTranslation(int language, int betweenFrom, int betweenTo)
        {
            List<def.DV_Translation> retValue = new List<def.DV_Translation>();
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                sb.AppendLine("SELECT LabelID, Label FROM S000_Translation ");
                sb.AppendLine(string.Format("WHERE LabelID BETWEEN {0} AND {1}", betweenFrom, betweenTo));
                sb.AppendLine("AND [LangID] = " + language.ToString());
                // onBeforeSqlExec receives the exact text that runs next.
                this.onBeforeSqlExec(sb.ToString());
                OBLEVIODatabaseReader reader = q.getReader(sb.ToString());
                while (reader.getNext())
                {
                    def.DV_Translation t = new def.DV_Translation();
                    t.LabelID = reader.Field("LabelID").AsInteger;
                    t.Label = reader.Field("Label").AsString;
                    retValue.Add(t);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("loadReportTranslation");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
                // Besides the console output, the SQL and the exception go to logException; the
                // caller gets the rows read so far, or an empty list.
                logException(sb.ToString(), ex);
            }
            return retValue;
        }

        public List<def.DV_Translation> loadReportTranslation(string liste)
        {
            List<def.DV_Translation> retValue = new List<def.DV_Translation>();
            // liste must be a ready SQL list such as "(48001, 48005)"; any character other than
            // digits, comma, parentheses, hyphen or space returns an empty list without running a
            // query.
            if (liste != null && liste.Any(ch => !char.IsDigit(ch) && ",()- ".IndexOf(ch) < 0))
            {
                return retValue;
            }
            DatabaseQuery q = this.Query;
            StringBuilder sb = new StringBuilder();
            try
            {
                sb.AppendLine("SELECT LabelID, Label FROM S000_Translation ");
                // The string is appended as it is, so it must carry its own parentheses.
                sb.AppendLine("WHERE LabelID IN " + liste);
                sb.AppendLine("AND [LangID] = " + getLanguage.ToString());
                
                this.onBeforeSqlExec(sb.ToString());

                OBLEVIODatabaseReader reader = q.getReader(sb.ToString());
                def.DV_Translation t;
                while (reader.getNext())
                {
                    t = new def.DV_Translation();
                    t.LabelID = reader.Field("LabelID").AsInteger;
                    t.Label = reader.Field("Label").AsString;
                    retValue.Add(t);
                }
            }
            catch (Exception ex)
            {
                Console.WriteLine("loadReportTranslation");
                Console.WriteLine(ex.Message);
                Console.WriteLine(sb.ToString());
                logException(sb.ToString(), ex);
            }
            return retValue;
        }

        public string getFormattedLuftdruck(int value_in_hPa, def.eLabelID targetUnit)
        {
            string retValue = "---";
            // Zero or negative readings give "---".
            if (value_in_hPa > 0)
            {
                if (targetUnit == def.eLabelID.Unit_Luftdruck_Torr)
                {
                    // The value is multiplied by tools.hPaToTorr; the {0:0} format in both
                    // branches rounds to whole units.
                    retValue = string.Format("{0:0} {1}", value_in_hPa * tools.hPaToTorr, converter.GetText(targetUnit));
                }
                else
                {
                    retValue = string.Format("{0:0} {1}", value_in_hPa, converter.GetText(targetUnit));
                }
            }
            return retValue;
        }

        public string getRichtung(int direction)
        {
            // Brings the angle into 0..359: 370 becomes 10, and -30 becomes 330.
            while (direction > 359) { direction -= 360; }
            while (direction < 0) { direction += 360; }

            // The labels run clockwise from north in 22.5° steps, so index i stands for i * 22.5°.
            List<string> liste = new List<string>() { 
                converter.GetText(def.eLabelID.Direction_N), 
                converter.GetText(def.eLabelID.Direction_NNE),
                converter.GetText(def.eLabelID.Direction_NE),
                converter.GetText(def.eLabelID.Direction_ENE),
                converter.GetText(def.eLabelID.Direction_E),
                converter.GetText(def.eLabelID.Direction_ESE),
                converter.GetText(def.eLabelID.Direction_SE),
                converter.GetText(def.eLabelID.Direction_SSE),
                converter.GetText(def.eLabelID.Direction_S),
                converter.GetText(def.eLabelID.Direction_SSW),
                converter.GetText(def.eLabelID.Direction_SW),
                converter.GetText(def.eLabelID.Direction_WSW),
                converter.GetText(def.eLabelID.Direction_W),
                converter.GetText(def.eLabelID.Direction_WNW),
                converter.GetText(def.eLabelID.Direction_NW),
                converter.GetText(def.eLabelID.Direction_NNW)
            };
            // 100° gives 100 * 16 / 360 = 4.44, rounded to 4, which is Direction_E. 354° gives
            // 15.73, rounded to 16, which lies past the list and wraps to north below. Math.Round
            // rounds halves to even, so 11.25° (0.5) gives 0.
            int idx = (int)(Math.Round((direction * 16) / 360.0));
            if (idx < 0)
            {
                idx = liste.Count - 1;
            }
            else if (idx >= liste.Count)
            {
                // Index 16 comes from angles just below 360 and means north again.
                idx = 0;
            }

            return liste[idx];
        }

        /// <summary>
        /// Erzeugt einen formatierten String zur Windrichtung und Windstärke
        /// </summary>
        /// <param name="wind">Liste Datensätze zum Wind</param>
        /// <param name="targetSpeedUnit">Ausgabeeinheit für die Windgeschwindigkeit</param>
        public string getFormattedWind(List<def.DC_VWind> wind, def.eLabelID targetSpeedUnit)
        {
            // A null or empty list gives "---", which also keeps the average from dividing by
            // zero.
            if (wind == null || wind.Count == 0)
            {
                return "---";
            }

            double minSpeed = Double.MaxValue;
            double maxSpeed = Double.MinValue;
            int minDirection = Int32.MaxValue;
            // Min and max are plain numeric extremes, not circular ones: for 350 and 10, min is 10
            // and max is 350, and the direction branches below allow for that.
            int maxDirection = Int32.MinValue;
            double avgDirection = 0;
            double sinDirection = 0;
            double cosDirection = 0;
            double avgSpeed = 0;
            foreach (def.DC_VWind w in wind)
            {
                minSpeed = Math.Min(w.Speed, minSpeed);
                maxSpeed = Math.Max(w.Speed, maxSpeed);
                minDirection = Math.Min(w.Direction, minDirection);
                maxDirection = Math.Max(w.Direction, maxDirection);
                // The directions are summed as unit vectors so that the circular mean can be taken
                // from the sums.
                sinDirection += Math.Sin(w.Direction * Math.PI / 180.0);
                cosDirection += Math.Cos(w.Direction * Math.PI / 180.0);
                avgSpeed += w.Speed;
            }
            // Circular mean, truncated to whole degrees once the rounding error of Atan2 is
            // taken off (a lone 12 gives 11.999...); readings of 350 and 10 average to north.
            avgDirection = Math.Atan2(sinDirection, cosDirection) * 180.0 / Math.PI;
            // Atan2 returns -180..180 degrees; adding 360 moves negative results into 0..360.
            if (avgDirection < 0) { avgDirection += 360; }
            int avgDir = (int)Math.Round(avgDirection, 6);
            // Speeds use an ordinary arithmetic mean.
            double avgSpe = avgSpeed / wind.Count;
            // Min, max and average are each converted on their own; any other unit leaves the
            // stored values unchanged.
            switch (targetSpeedUnit)
            {
                case def.eLabelID.Unit_WindSpeed_bft:
                    minSpeed = tools.getWindspeedAsBft(minSpeed);
                    maxSpeed = tools.getWindspeedAsBft(maxSpeed);
                    avgSpe = tools.getWindspeedAsBft(avgSpe);
                    break;

                case def.eLabelID.Unit_WindSpeed_kmh:
                    minSpeed *= tools.knToKmh;
                    maxSpeed *= tools.knToKmh;
                    avgSpe *= tools.knToKmh;
                    break;

                case def.eLabelID.Unit_WindSpeed_ms:
                    minSpeed *= tools.knToMs;
                    maxSpeed *= tools.knToMs;
                    avgSpe *= tools.knToMs;
                    break;
            }

            string speedStr = string.Empty;
            // The range is shown only when the converted spread exceeds 1: Bft values of 3 and 4
            // differ by exactly 1, so only the average is printed.
            if ((maxSpeed - minSpeed) > 1)
            {
                speedStr = string.Format("{0:#,##0.#}-{1:#,##0.#} ({2:#,##0.#}) {3}", minSpeed, maxSpeed, avgSpe, converter.GetText(targetSpeedUnit));
            }
            else
            {
                speedStr = string.Format("{0:#,##0.#} {1}", avgSpe, converter.GetText(targetSpeedUnit));
            }

            string dirStr = string.Empty;
            // An average strictly inside the numeric min..max means the readings do not straddle
            // north. For 80, 100 and 120 the average is 100 and the spread is 40, more than 25,
            // which gives "E-ESE (E)".
            if ((avgDirection > minDirection) && (avgDirection < maxDirection))
            {
                //Wind dreht sich innerhalb der Messwerte...
                if ((maxDirection - minDirection) > 25)
                {
                    //Wir haben mehr als 25° gemessen....
                    dirStr = string.Format("{0}-{1} ({2})", getRichtung(minDirection), getRichtung(maxDirection), getRichtung(avgDir));
                }
                else
                {
                    //Wir haben weniger als 25° gemessen ausgelesen...
                    dirStr = string.Format("{0}", getRichtung(avgDir));
                }
            }
            else
            {
                // Otherwise the readings lie around north, or all are equal. The arc through north
                // is min + 360 - max: for 340 and 20 it is 40, printed max first as "NNW-NNE (N)".
                // Equal min and max, from one reading or identical ones, print only the average.
                if ((minDirection != maxDirection) && ((minDirection + 360 - maxDirection) > 25))
                {
                    //Wind dreht außerhalb der Messwerte...
                    dirStr = string.Format("{0}-{1} ({2})", getRichtung(maxDirection), getRichtung(minDirection), getRichtung(avgDir));
                }
                else
                {
                    //Wir haben weniger als 25° gemessen ausgelesen...
                    dirStr = string.Format("{0}", getRichtung(avgDir));
                }
            }

            // Speed comes first, then direction, separated by a space.
            return string.Format("{0} {1}", speedStr, dirStr);
        }

        public string getFormattedDistance2(double disance_nm, def.eLabelID targetUnit)
        {
            // Only Unit_Distance_km converts, via tools.nmToKm; any other unit prints the given
            // value unchanged next to its label, with up to two decimals and digit grouping.
            if (targetUnit == def.eLabelID.Unit_Distance_km) { return string.Format("{0:#,##0.##} {1}", disance_nm * tools.nmToKm, converter.GetText(targetUnit)); }
            return string.Format("{0:#,##0.##} {1}", disance_nm, converter.GetText(targetUnit));
        }

        #endregion
    }
}
