using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Datenstring AIVDM
    /// </summary>
    public class AIVDM : AbstractAISData
    {
        public AIVDM(string data)
            : base(data)
        {
        }

        /// <summary>
        /// Joins the fragments in queue order into one AIVDM sentence with a checksum. The caller
        /// has to order the queue by fragment number.
        /// </summary>
        public AIVDM(Queue<AbstractAISData> universal)
            : base(addCRC(merge("!AIVDM", universal)))
        {
        }

        protected override void parse()
        {
            base.parse();
        }

        /// <summary>
        /// creates an anonymous aivdm sentence with the given payload
        /// </summary>
        /// <param name="payload"></param>
        /// <returns></returns>
        [System.Diagnostics.DebuggerHidden]
        public static string Create(string payload)
        {
            // Builds a single-fragment sentence on channel B with zero fill bits, terminated with
            // CR LF.
            return addCRC(String.Format("!AIVDM,1,1,,B,{0},0", payload)) + "\r\n";
        }
    }
}
