/*
 * Parses PINMIS mission-state sentences into an MMSI and a state, and builds such sentences from
 * MMSI text and a one-letter state.
 */
using System;

namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public class TPINMIS :AbstractNMEAData
    {
        public uint? MMSI;
        public eMissionState? state;
        public string comment;

        public TPINMIS(string data) : base(data) { }

        protected override void parse()
        {
            string[] fields = cutCRC().Split(',');
            this.MMSI = getParamAsUInt(fields, 1);
            // P, A, R and F map to Pending, Accepted, Rejected and Finished. Any other letter,
            // lowercase included, sets Unknown, so every parse assigns state.
            switch(getParam(fields,2))
            {
                case "P":
                    this.state = eMissionState.Pending;
                    break;
                case "A":
                    this.state = eMissionState.Accepted;
                    break;
                case "R":
                    state = eMissionState.Rejected;
                    break;
                case "F":
                    state = eMissionState.Finished;
                    break;
                default:
                    state = eMissionState.Unknown;
                    break;
            }
        }

        /// <summary>
        /// PINMIS,MMSI,MissionState*CRC
        /// </summary>
        public static string Create(string mmsi, char state)
        {
            // Example: Create("123456789", 'A') formats $PINMIS,123456789,A before passing it
            // through addCRC and appending CR LF.
            return addCRC(string.Format("$PINMIS,{0},{1}",mmsi, state)) + "\r\n";
        }
    }
}
