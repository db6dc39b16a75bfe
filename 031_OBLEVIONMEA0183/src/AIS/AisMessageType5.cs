using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Static and voyage report. Every read advances the shared cursor, so the order of the reads
    /// is the field layout.
    /// </summary>
    public class AisMessageType5 : AbstractAISData, IAisMessageType5, IAisUniversal
    {
        #region AisMessageType5 Members

        private uint aisVersion;            // 0 = Station compliant with recommendations ITU-R M.1371-1 or ITU-R M.1371-3, 1 = Station compliant with recommendations ITU-R M.1371-4 or later, 2 – 3 = Station compliant with future editions 
        private uint imo;               // IMO number (see A.4),
        private string callsign;            // 7 x 6 bit ASCII characters, @@@@@@@ (0x400000000000) not available = default; see A.36.6.2 for encoding rules 
        private string vesselname;           // 20 x 6 bit ASCII characters, @@@@@@@@@@@@@@@@@@@@ = not available (default); see A.36.6.2 for encoding rules 
        private eShiptype shiptype;                // see Table 52 (A.36.3.2) 
        private uint dimBow;                  // GNSSProtruding bow in increments of 1 m, 511 = 511 m and greater, 0 = not available = default; see Figure 22, A.36.7.1
        private uint dimStern;                // GNSSProtruding stern in increments of 1 m, 511 = 511 m and greater, 0 = not available = default; see Figure 22, A.36.7.1
        private uint dimPort;                 // GNSSNot part of the positioning system but part of dimensioning/classification, Protruding port in increments of 1 m, 63 = 63 m and greater, 0 = not available = default; see Figure 22, A.36.7.1
        private uint dimStarboard;             // GNSSNot part of the positioning system but part of dimensioning/classification, Protruding starboard in increments of 1 m, 63 = 63 m and greater, 0 = not available = default; see Figure 22, A.36.7.1
        private eEPFDFixType positionFixType;           // 0 = undefined 1 = GPS 2 = GLONASS 3 = combined GPS and/or GLONASS 4 = Loran-C 5 = Chayka 6 = integrated navigation system 7 = surveyed 8 = Galileo, 9-14 = not used, 15 = internal GNSS, default = 0 
        private uint eta;                   // estimated time of arrival; MMDDHHMM UTC, (1-4 bits: hold for month; 5-9 for day; 10-14 hours; 15-20 min); (February 30th not allowed), see A.36.7.2
        private uint draft;                 // Maximum present draught in increments of 1/10 m (1 - 255); 0 = not available; (51,2 = 5 m and higher) = default, 52-255 = not allowed, see A.36.7.2
        private string destination;           // Max 20 chars 6 bit ASCII; see A.36.6.2 for encoding rules @@@@@@@@@@@@@@@@@@@@ (0x00000000000000000000) = not available = default; 
        private bool dte;                   // 0 = Data terminal ready (for use in accordance with IMO Res. A.694, MSC.74(69), Annex 3); 1 = Not ready = default
        private uint spare1;                  // Set to zero

        #endregion

        #region Constructors

        public AisMessageType5()
            : base(5)
        {
        }

        /// <summary>
        /// Reads from the cursor left at bit 38 by getAisMessage. A string field that runs past the
        /// end of the stream comes back empty, and a number comes back as 0.
        /// </summary>
        public AisMessageType5(AbstractAISData uni)
            :
            base(5)
        {
            mmsi = uni.MMSI;
            rawdata = uni.getRawdata();

            aisVersion = uni.extractUintValue(2);
            imo = uni.extractUintValue(30);

            // The length is given in bits: 42 bits is 7 characters and 120 bits is 20. Trailing
            // '@' padding is stripped after outer spaces, so an all-'@' field becomes "".
            callsign = uni.extractStringValue(42).Trim().TrimEnd('@');
            vesselname = uni.extractStringValue(120).Trim().TrimEnd('@');
            shiptype = (eShiptype)uni.extractIntValue(8);

            dimBow = uni.extractUintValue(9);
            dimStern = uni.extractUintValue(9);
            dimPort = uni.extractUintValue(6);
            dimStarboard = uni.extractUintValue(6);
            positionFixType = (eEPFDFixType)uni.extractUintValue(4);

            // Packed as month 4 bits, day 5, hour 5, minute 6. For example, month = (eta >> 16) &
            // 0xF, day = (eta >> 11) & 0x1F, hour = (eta >> 6) & 0x1F, minute = eta & 0x3F.
            eta = uni.extractUintValue(20);
            // Kept raw in tenths of a metre, so 52 means 5.2 m.
            draft = uni.extractUintValue(8);

            destination = uni.extractStringValue(120).Trim().TrimEnd('@');
            dte = uni.getBoolValue();
            // The 1-bit spare is read so that the cursor ends at the end of the message.
            spare1 = uni.extractUintValue(1);

        }
        #endregion

        #region Public properties
        public uint AISversion { get { return aisVersion; } }
        public uint IMO { get { return imo; } }
        public string CallSign { get { return callsign; } }
        public string VesselName { get { return vesselname; } }
        public eShiptype Shiptype { get { return shiptype; } }
        public uint DimensionToBow { get { return dimBow; } }
        public uint DimensionToStern { get { return dimStern; } }
        public uint DimensionToPort { get { return dimPort; } }
        public uint DimensionToStarboard { get { return dimStarboard; } }
        public eEPFDFixType PositionFixType { get { return positionFixType; } }
        public uint EstimatedTimeArrival { get { return eta; } }
        public uint Draught { get { return draft; } }
        public string Destination { get { return destination; } }

        public bool DTE { get { return dte; } }
        public uint Spare1 { get { return spare1; } }

        #endregion
    }
}
