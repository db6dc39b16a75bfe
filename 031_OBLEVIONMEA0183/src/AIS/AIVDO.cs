/*
 * Wraps an AIVDO sentence, either parsed from raw text or rebuilt from queued fragments that are
 * handed to merge with the "!AIVDO" tag and then to addCRC.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Datenstring AIVDO
    /// </summary>
    public class AIVDO : AbstractAISData
    {
        public AIVDO(string data)
            : base(data)
        { }
        
        public AIVDO(Queue<AbstractAISData> universal)
            : base(addCRC(merge("!AIVDO", universal)))
        { }

        protected override void parse()
        {
            base.parse();
        }

        /// <summary>
        /// This is an instance method, and unlike AIVDM.Create it appends no line break.
        /// </summary>
        public string create(string payload)
        {
            return addCRC(String.Format("!AIVDO,1,1,,A,{0},0", payload));
        }
    }
}
