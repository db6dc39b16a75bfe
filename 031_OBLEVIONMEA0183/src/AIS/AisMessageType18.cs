using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Class B position report. The reads follow the field order on the shared cursor.
    /// </summary>
    public class AisMessageType18 : AbstractAISData, IAisMessageType18, IAisUniversal
    {
        #region AisMessageType1_3 members

        private int reserved;
        private double speed;                            // GNSS Speed over ground in 1/10 knot steps (0-102.2 knots) 1023 = not available,  1022 = 102.2 knots or higher
        private uint accuracy;                  // GNSSPosition accuracy, 1 = high (≤ 10 m) = Default, 0 = low (>10 m),  0 = default; see A.39.2 
        private double longitude;                  // Latitude and longitude in 1/10000 of arc min (0x6791AC0 = N 90° or E 180° = (lat/lon not available)
        private double latitude;

        // radian: The maximum value in this field (360 decimal) indicates 'not available' and is also the default value.
        private uint course;                // Course over ground in 1/10=, 0-3599, 3600 (E10h) = not available, 3601-4095 should not be used
        private uint heading;                 // degree: True heading, 0-359 (degrees) and 511 = not available = default. 
        private uint second;                   // Second of UTC timestamp, 0-59; 60 if time stamp is not available; 61 if positioning system is in manual input mode; 62 if electronic positioning system is in estimation mode (FA, DR); 63 if the positioning system is inoperative. 

        private uint regional;              // Regional reserved 
        private bool cs;                      // Carrier sense unit flag; 0 = Class B SOTDMA unit; 1 = Class B CS unit = default. 
        private bool display;                    // Unit has display: 0 = No display available; not capable of displaying Message 12; 1 = equipped with integrated display displaying Message 12 and 14 = default 
        private bool dsc;                    // Attached to radio capable of being tuned (frequencies as for main receiver). 0 = not attached to an external radio or attached transmitter only; 1 = attached to external radio (or integrated) capable to be tuned = default; see A.39.2. 
        private bool band; // Indicates whether the unit can use the whole marine band; that is the internal channel management allows the unit to be totally independent in setting up its own TDMA. This will allow the unit to operate on about two minutes in each six independent of TDMA sequence from minute to minute. 0 = Capable of operating over 525 channels bandwidth; 1 = Capable of operating over whole marine band (irrelevant if “Message 22 flag” is 0) = default. 
        private bool message22;         // Indicates whether Message 22 is accepted: (described in Rec. ITU-R M.1371-1, Annex 2-Set B) 0 = No, fixed frequency operation; 1 = Yes, capable of handling  
        private bool assigned;                 // Indicates whether the transmitter station operates in Assigned Mode, Mode Flag; 0 = Autonomous Mode = Default; 1 = assigned Mode 
        private bool raim;                       // RAIM flag (see A.2),
        private uint comFlag;            // SOTDMA communication state selector flag; 0 = SOTDMA state; 1 = ITDMA state = Default 
        private uint comState;                       // SOTDMA communication state (see § 3.3.7.2)

        #endregion

        #region AisMessageType18 Members

        public AisMessageType18()
            : base(18)
        {
        }

        /// <summary>
        /// Starts reading at bit 38 as set by getAisMessage.
        /// </summary>
        public AisMessageType18(AbstractAISData uni)
            : base(18)
        {
            mmsi = uni.MMSI;
            rawdata = uni.getRawdata();

            // The first 8 bits are reserved; reading them puts speed at the right offset.
            this.reserved = uni.extractIntValue(8);
            // Speed is in tenths of a knot, so 123 gives 12.3.
            this.speed = ((float)uni.extractUintValue(10)) / 10;
            this.accuracy = uni.extractUintValue(1);
            // Signed fields in 1/10000 minute; the result is in minutes.
            this.longitude = ((float)uni.extractIntValue(28)) / 10000;
            this.latitude = ((float)uni.extractIntValue(27)) / 10000;
            // Course arrives in tenths of a degree and is rounded to whole degrees: 1235 gives
            // 124. The not-available value 3600 becomes 360.
            this.course = (uint)Math.Round(((float)uni.extractUintValue(12)) / 10);
            this.heading = uni.extractUintValue(9);
            this.second = uni.extractUintValue(6);
           
            // The 2 regional bits are followed by seven 1-bit flags, then the 1-bit selector and
            // the 19-bit state.
            this.regional = uni.extractUintValue(2);
            this.cs = uni.getBoolValue();
            this.display = uni.getBoolValue();
            this.dsc = uni.getBoolValue();
            this.band = uni.getBoolValue();
            this.message22 = uni.getBoolValue();
            this.assigned = uni.getBoolValue();
            this.raim = uni.getBoolValue();
            this.comFlag = uni.extractUintValue(1);
            this.comState = uni.extractUintValue(19);
        }
        #endregion

        #region Public properties
        public int Reserved { get { return reserved; } }
        public double Speed { get { return speed; } }
        public uint Accuracy { get { return accuracy; } }
        public double Longitude { get { return longitude; } }
        public double Latitude { get { return latitude; } }

        public uint Course { get { return course; } }

        public uint Heading { get { return heading; } }
        public uint Second { get { return second; } }

        public uint Regional { get { return regional; } }
        public bool CS { get { return cs; } }
        public bool Display { get { return display; } }
        public bool DSC { get { return dsc; } }
        public bool Band { get { return band; } }
        public bool Message22 { get { return message22; } }
        public bool Assigned { get { return assigned; } }
        public bool Raim { get { return raim; } }
        public uint CommunicationFlag { get { return comFlag; } }
        public uint CommunicationState { get { return comState; } }

        #endregion
    }
}
