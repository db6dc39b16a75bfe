using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Static data report in two parts. Which fields are filled depends on the part number, and
    /// fields of the other part stay null or 0.
    /// </summary>
    public partial class AisMessageType24 : AbstractAISData, IAisUniversal
    {
        #region AisMessageType1_3 members
        private uint partNumber;             // Part number = 0 for mmsi/name; 1 for CS, Shiptype, Vendorid, Patnumber
        private string vesselname;           // 20 x 6 bit ASCII characters; @@@@@@@@@@@@@@@@@@@@ = not available = default; See § 3.3.8.2.10.2 for encoding guidelines
        #endregion

        #region AisMessageType24 Members

        public AisMessageType24()
            : base(24)
        { }

        private string callsign;            // 7 x 6 bit ASCII characters, @@@@@@@ (0x400000000000) not available = default; see A.36.6.2 for encoding rules 
        private uint spare;                  //  Spare or as required by manufacturer; Default “00” binary…“00” 

        private eShiptype shiptype;                // see Table 52 (A.36.3.2) 
        private uint dimBow;                  // Protruding bow in meters, 511 = ≥511 m, 511 = default = not available 
        private uint dimStern;                // Protruding stern in meters, 511 = ≥ 511 m, 0 = not available = default 
        private uint dimPort;                 //  Protruding port in meters, 63 = ≥ 63 m, 0 = not available = default 
        private uint dimStarboard;             //  Protruding starboard in meters, 63 = ≥ 63 m, 0 = not available = default 
        
        /// <summary>
        /// The 2-bit part number is read first because it selects the layout that follows.
        /// </summary>
        public AisMessageType24(AbstractAISData uni)
            : base(24)
        {
            mmsi = uni.MMSI;
            rawdata = uni.getRawdata();
            partNumber = uni.extractUintValue(2);
            if (partNumber == 0)
                vesselname = uni.extractStringValue(120).Trim().TrimEnd('@');
            else
            {
                // Part 1 layout: ship type 8 bits, vendor 18 (3 characters), model 4, serial 20,
                // call sign 42 (7 characters), dimensions 30, spare 6.
                shiptype = (eShiptype) uni.extractUintValue(8);
                vendorid = uni.extractStringValue(18).Trim().TrimEnd('@');
                model = uni.extractUintValue(4);
                serial = uni.extractUintValue(20);
                callsign = uni.extractStringValue(42).Trim().TrimEnd('@');
                dimBow = uni.extractUintValue(9);
                dimStern = uni.extractUintValue(9);
                dimPort = uni.extractUintValue(6);
                dimStarboard = uni.extractUintValue(6);
                spare = uni.extractUintValue(6);

            }
        }


        #endregion
        
        #region Public properties
        public string CallSign { get { return callsign; } }
        public string VesselName { get { return vesselname; } }
        public eShiptype Shiptype { get { return shiptype; } }

        public uint DimensionToBow { get { return dimBow; } }
        public uint DimensionToStern { get { return dimStern; } }
        public uint DimensionToPort { get { return dimPort; } }
        public uint DimensionToStarboard { get { return dimStarboard; } }
        public uint PartNumber { get { return partNumber; } }
        #endregion
    }
}
