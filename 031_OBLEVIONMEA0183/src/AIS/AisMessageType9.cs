using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Search-and-rescue aircraft report. The reads follow the field order on the shared cursor.
    /// </summary>
    public class AisMessageType9 : AbstractAISData, IAisMessageType9, IAisUniversal
    {
        #region AisMessageType9 Members
        uint altitude;                                  // Altitude; 0-4094 (m); 4095 (E 1h) = not available = default; 4096-65534 (E020-EEFE) invalid; 65535 = overflow (E0FFh)
        uint speed;                                     // Speed over ground; 0-1022; 1023 (3FFh) = not available = default; 1024 = overflow (400h)
        bool accuracy;                                  // Position accuracy. See § 3.3.8.1.3.5.1.8. 1 = high (≤ 10 m); 0 = low (>10 m); 0 = default
        double longitude;                                  // Longitude/latitude in 1/10.000th minutes in WGS84, E191 (0x7fffff) = Not available = default.
        double latitude;                                   // longitude: -180.000 — 180.000. East = positive (as per 2‘s complement). 



        uint course;                                    // Course over ground - relative to true north, to 0.1° precision. 0 to 3599. 3600 (E10h) = not available. 3601 to 4095 should not be used. 
        uint second;                                    // UTC second. 0 to 59 - UTC second when report was generated (or timestamp is 60 if report is generated during a manual input mode) 

        string reserved;                            // seems to be not described in recommendation...
        bool raim;                                 // RAIM flag (see A.2),
        uint radio;                 // see § 3.3.7.2

        #endregion

        #region Constructors

        public AisMessageType9()
            : base(9)
        {
        }

        /// <summary>
        /// Starts at bit 38, as set by getAisMessage.
        /// </summary>
        public AisMessageType9(AbstractAISData uni)
            :
              base(9)
        {
            mmsi = uni.MMSI;
            rawdata = uni.getRawdata();

            // Altitude is in whole metres, and speed is kept raw rather than in tenths.
            this.altitude = uni.extractUintValue(12);
            this.speed = uni.extractUintValue(10);
            this.accuracy = uni.getBoolValue();
            // Coordinates are in minutes, as in the other position reports.
            this.longitude = ((float)uni.extractIntValue(28)) / 10000;
            this.latitude = ((float)uni.extractIntValue(27)) / 10000;
            // Rounded to whole degrees, so 3600 (not available) becomes 360.
            this.course = (uint)Math.Round(((float)uni.extractUintValue(12)) / 10);
            this.second = uni.extractUintValue(6);
            this.reserved = uni.extractStringValue(8);
            uni.extractUintValue(5);            // DTE (1), spare (3), assigned (1)
            this.raim = uni.getBoolValue();
            this.radio = uni.extractUintValue(20);
        }

        #endregion          
    }
}
