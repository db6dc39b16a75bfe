/*
 * Plain data record for one track point. ToString shows only CreateDZ, converted to local time, as
 * a short date followed by a long time.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    public class DC_TrackInfo
    {
        #region DC Fields
        public Double Latitude;
        public Double Longitude;
        public Double? Speed;
        public Int32? CoG;
        public DateTime CreateDZ;
        #endregion
        public override string ToString()
        {
            DateTime MyDZ = CreateDZ.ToLocalTime();
            return MyDZ.ToShortDateString() + " " + MyDZ.ToLongTimeString();
        }

    } // end of class DC_TrackInfo
} // end of namespace OBLEVIO.NMEA0183
