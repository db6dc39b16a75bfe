/*
 * Parses PINMID mission sentences into an MMSI, a mark ID and a comment, and builds such
 * sentences. SolrotorMissionManager ignores any sentence whose MMSI has no value.
 */
using System;

namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public class TPINMID :AbstractNMEAData
    {
        public uint? MMSI;
        public string MarkID;
        public string Comment;

        public TPINMID(string data) : base(data){}

        protected override void parse()
        {
            string[] fields = cutCRC().Split(',');

            this.MMSI = getParamAsUInt(fields, 1);
            this.MarkID = getParam(fields, 2);
            // The comment field holds base64 text, and Create encodes the comment with
            // base64.encode to match this decode.
            this.Comment = base64.decode(getParam(fields, 3));
        }

        /// <summary>
        /// PINMID,MMSI,MarkID,Comment*CRC
        /// </summary>
        public static string Create(string mmsi, string markid,string comment)
        {
            return addCRC(string.Format("$PINMID,{0},{1},{2}",mmsi,markid, base64.encode(comment)))+ "\r\n";
        }
    }
}
