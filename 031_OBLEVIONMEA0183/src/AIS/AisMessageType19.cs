using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Extended Class B report. Position fields are laid out as in type 18, followed by static
    /// fields, all read in this order.
    /// </summary>
    public class AisMessageType19 : AbstractAISData, IAisMessageType19, IAisUniversal
    {
        #region AisMessageType19 Members

        private int spare1;
        private double speed;                            // GNSS Speed over ground in 1/10 knot steps (0-102.2 knots) 1023 = not available,  1022 = 102.2 knots or higher
        private uint accuracy;      // GNSS Position accuracy, 1 = highv (≤ 10 m) = Default. ,0 = low (>10 m), = default 
        private double longitude;                  // Latitude and longitude in 1/10000 of arc min (0x6791AC0 = N 90° or E 180° = (lat/lon not available)
        private double latitude;

        // radian: The maximum value in this field (360 decimal) indicates 'not available' and is also the default value.
        private uint course;                // Course over ground in 1/10=, 0-3599, 3600 (E10h) = not available, 3601-4095 should not be used
        private uint heading;                 // degree: True heading, 0-359 (degrees) and 511 = not available = default. 
        private uint second;                   // Second of UTC timestamp 0-59, 60 if time stamp is not available  which should also be the default value  61 if positioning system is in manual input mode  62 if electronic positioning system is in estimation mode (FA, DR)  63 if the positioning system is inoperative. 
        private int spare2;
        private string vesselname;           // 20 x 6 bit ASCII characters; @@@@@@@@@@@@@@@@@@@@ = not available = default; See § 3.3.8.2.10.2 for encoding guidelines
        private eShiptype shiptype;                // see AIS-Specification, Annex A A.2.3.5.1 
        private uint dimBow;                  // Protruding bow in meters, 511 = ≥511 m, 511 = default = not available 
        private uint dimStern;                // Protruding stern in meters, 511 = ≥ 511 m, 0 = not available = default 
        private uint dimPort;                  // Protruding port in meters, 63 = ≥ 63 m, 0 = not available = default 
        private uint dimStarboard;             // Protruding starboard in meters, 63 = ≥ 63 m, 0 = not available = default 
        private eEPFDFixType positionFixType;
        private bool raim;                 // RAIM flag of electronic position fixing device; 0 = RAIM not in use = default; 1 = RAIM in use. See Table 50 (§ A.39.3)
        private bool dte;                  // Data terminal ready flag; 0 = available = default; 1 = not available - set to available during regular operation. See § 3.1.2 and 3.3.8.2.13.2 
       
        private uint assigned;              // 0 = Station operating in autonomous and continuous mode = default; 1 = Station operating in assigned mode; see §3.3.8.3.7 
        private int spare3;

        #endregion

        #region Constructors

        public AisMessageType19()
            : base(19)
        {
        }
        /// <summary>
        /// Starts at bit 38, as set by getAisMessage.
        /// </summary>
        public AisMessageType19(AbstractAISData uni)
            : base(19)
        {
            mmsi = uni.MMSI;
            rawdata = uni.getRawdata();

            // The 8 spare bits are read so that speed lines up.
            this.spare1 = uni.extractIntValue(8);
            this.speed = ((float)uni.extractUintValue(10)) / 10;
            this.accuracy = uni.extractUintValue(1);
            this.longitude = ((float)uni.extractIntValue(28)) / 10000;
            this.latitude = ((float)uni.extractIntValue(27)) / 10000;
            // Course is rounded to whole degrees, so 3600 (not available) becomes 360.
            this.course = (uint)Math.Round(((float)uni.extractUintValue(12)) / 10);
            this.heading = uni.extractUintValue(9);
            this.second = uni.extractUintValue(6);
            // The 4 spare bits sit between the timestamp and the 120-bit, 20-character name.
            this.spare2 = uni.extractIntValue(4);
            this.vesselname = uni.extractStringValue(120).Trim().TrimEnd('@');
            // Followed by the dimensions: 9 + 9 + 6 + 6 bits.
            this.shiptype = (eShiptype)uni.extractIntValue(8);

            this.dimBow = uni.extractUintValue(9);
            this.dimStern = uni.extractUintValue(9);
            this.dimPort = uni.extractUintValue(6);
            this.dimStarboard = uni.extractUintValue(6);
            this.positionFixType = (eEPFDFixType)uni.extractUintValue(4);
            this.raim = uni.getBoolValue();
            this.dte = uni.getBoolValue();
            this.assigned = uni.extractUintValue(1);
            this.spare3 = uni.extractIntValue(4);
        }
        #endregion

        #region Public properties
        public int Spare1 { get { return spare1; } }
        public double Speed { get { return speed; } }
        public uint Accuracy { get { return accuracy; } }
        public double Longitude { get { return longitude; } }
        public double Latitude { get { return latitude; } }
        public uint Course { get { return course; } }
        public uint Heading { get { return heading; } }
        public uint Second { get { return second; } }
        public int Spare2 { get { return spare2; } }
        public string VesselName { get { return vesselname; } }
        public eShiptype Shiptype { get { return shiptype; } }

        public uint DimensionToBow { get { return dimBow; } }
        public uint DimensionToStern { get { return dimStern; } }
        public uint DimensionToPort { get { return dimPort; } }
        public uint DimensionToStarboard { get { return dimStarboard; } }
        public eEPFDFixType PositionFixType { get { return positionFixType; } }
        public bool Raim { get { return raim; } }
        public bool DTE { get { return dte; } }
        public uint Assigned { get { return assigned; } }
        public int Spare3 { get { return spare3; } }
        #endregion
    }
}
