using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Navigation-aid report. The reads follow the field order, so every later field depends on the
    /// widths before it.
    /// </summary>
    public class AisMessageType21 : AbstractAISData, IAisMessageType21, IAisUniversal
    {
        #region AisMessageType21 Members
        private uint aid_type;            // Type of aid to navigation; see Table 29 
        private string name;         // 20 x 6 bit ASCII characters, Name of aid to navigation; see § 3.3.8.5.2.1 for encoding guidelines 
        private uint accuracy;                 // GNSSPosition accuracy, 1 = high (≤ 10 m), 0 = low (>10 m); see A.39.2 
        private double longitude;                  // Latitude and longitude in 1/10000 of arc min (0x6791AC0 = N 90° or E 180° = (lat/lon not available)
        private double latitude;

        // radian: The maximum value in this field (360 decimal) indicates 'not available' and is also the default value.
        private uint dimBow;                  // GNSSProtruding bow in meters, 511 = ≥511 m, 511 = default = not available 
        private uint dimStern;                // GNSSProtruding stern in meters, 511 = ≥ 511 m, 0 = not available = default 
        private uint dimPort;                 // GNSSNot part of the positioning system but part of dimensioning/classification, Protruding port (m), 63 = ≥ 63 m, 0 = not available = default 
        private uint dimStarboard;             // GNSSNot part of the positioning system but part of dimensioning/classification, Protruding starboard (m), 63 = ≥ 63 m, 0 = not available = default 
        private eEPFDFixType positionFixType;           // 0 = undefined 1 = GPS 2 = GLONASS 3 = combined GPS and/or GLONASS, 4 = Loran-C, 5 = Chayka 6 = integrated navigation system 7 = surveyed, 8 = Galileo 9 ... 14 = not used, 15 = internal GNSS, default = 0 
        private uint second;                   // Second of UTC timestamp, 0-59 
        private uint offPosInd;               // off-position indicator for synchronized aids: 0 = on position = Default. 1 = off position; for SARTs and Man Overboard devices always 0. Not applicable to virtual aids; see A.39.3
        private uint reserved;                 // set to 0 

        private bool raim;                 // RAIM flag of electronic position fixing device; 0 = RAIM not in use = default; 1 = RAIM in use. See Table 50 (§ A.39.3)
        private bool virtualAid;               // 0 = default = real aid user; 1 = virtual aid; If set to 1, the AID shall not be linked with an AtoN transmitted by another station, but only with physical AIS AtoN user itself (e.g. lightship). 
        private uint assigned;              // 0 = Station operating in autonomous and continuous mode = default; 1 = Station operating in assigned mode; see §3.3.8.3.7 
        private int spare1;             // not used. should be set to zero 
        private string nameExtension;         //  6(N − 20) bit ASCII characters, “@@@@@@@@@@@@@@” = 0 bit = not used. These bits are intended to be used to transfer the 14 (or from 1 to 14) overflowing characters of Name field. For details of encoding see § 3.3.8.5.2.1.
        #endregion

        #region Constructors

        public AisMessageType21() : base(21)
        {
        }

        /// <summary>
        /// Starts at bit 38, as set by getAisMessage.
        /// </summary>
        public AisMessageType21(AbstractAISData uni)
            :
            base(21)
        {
            mmsi = uni.MMSI;
            rawdata = uni.getRawdata();

            // The 5-bit aid type comes before the 120-bit, 20-character name.
            this.aid_type = uni.extractUintValue(5);
            this.name = uni.extractStringValue(120).Trim().TrimEnd('@');
            this.accuracy = uni.extractUintValue(1);
            // Coordinates are in minutes (1/10000 minute raw), not degrees.
            this.longitude = ((float)uni.extractIntValue(28)) / 10000;
            this.latitude = ((float)uni.extractIntValue(27)) / 10000;

            this.dimBow = uni.extractUintValue(9);
            this.dimStern = uni.extractUintValue(9);
            this.dimPort = uni.extractUintValue(6);
            this.dimStarboard = uni.extractUintValue(6);
            this.positionFixType = (eEPFDFixType)uni.extractUintValue(4);

            this.second = uni.extractUintValue(6);
            this.offPosInd = uni.extractUintValue(1);
            // The 8 reserved bits are read so the RAIM and virtual-aid flags line up.
            this.reserved = uni.extractUintValue(8);

            this.raim = uni.getBoolValue();

            this.virtualAid = uni.getBoolValue();
            this.assigned = uni.extractUintValue(1);
            this.spare1 = uni.extractIntValue(1);

            // The optional name extension follows. If fewer bits remain, it comes back empty.
            this.nameExtension = uni.extractStringValue(88).Trim().TrimEnd('@');
        }
        #endregion

        #region Public properties
        public uint AidType { get { return aid_type; } }
        public string Name { get { return name; } }
        public uint Accuracy { get { return accuracy; } }
        public double Longitude { get { return longitude; } }
        public double Latitude { get { return latitude; } }

        public uint DimensionToBow { get { return dimBow; } }
        public uint DimensionToStern { get { return dimStern; } }
        public uint DimensionToPort { get { return dimPort; } }
        public uint DimensionToStarboard { get { return dimStarboard; } }
        public eEPFDFixType PositionFixType { get { return positionFixType; } }


        public uint UTCsecond { get { return second; } }
        public uint OffPosIndicator { get { return offPosInd; } }
        public uint Reserved { get { return reserved; } }

        public bool Raim { get { return raim; } }
        public bool VirtualAid { get { return virtualAid; } }
        public uint Assigned { get { return assigned; } }
        public int Spare1 { get { return spare1; } }
        public string NameExtension { get { return nameExtension; } }
        #endregion

    }
}
