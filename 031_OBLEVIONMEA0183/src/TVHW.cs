/*
 * Parses a VHW sentence into magnetic course and speed through water. It reads value/unit pairs
 * and dispatches on the unit letter rather than on fixed positions.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    /// <summary>
    /// Parser für VHW...
    /// </summary>
    public class TVHW : AbstractNMEAData
    {
        public int? MagneticCourse = null;
        public double? WaterSpeed = null;

        public TVHW(string data): base(data) { }

        protected override void parse()
        {
            string[] Values = cutCRC().Split(',');

            // Pair i has its value at index 2i+1 and its letter at 2i+2. For example, a sentence
            // split into 9 parts gives 4 pairs, with letters at 2, 4, 6 and 8.
            for (int i = 0; i < (Values.Length / 2); i++)
            {
                switch (getParam(Values, i * 2 + 2).ToUpper())
                {
                    case "T":   // Record Speed And Course Mode T: VHW mit True Course
                        // skip
                        break;
                    case "M":
                        MagneticCourse = getParamAsInt(Values, i * 2 + 1);
                        break;
                    case "N":
                        WaterSpeed = getParamAsDouble(Values, i * 2 + 1);
                        break;
                    // The km/h value is used only when no knot value was set by an earlier pair; a
                    // later N pair overwrites it.
                    case "K":
                        // knot not availabe?
                        if (WaterSpeed == null)
                        {
                            double? kmhSpeed = getParamAsDouble(Values, i * 2 + 1);
                            if (kmhSpeed != null)
                            {
                                WaterSpeed = (double)kmhSpeed * 0.5399568034557235;
                            }
                        }
                        break;
                }
            }
        }
    }
}
