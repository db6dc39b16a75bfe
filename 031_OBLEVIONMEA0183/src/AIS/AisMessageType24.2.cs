using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Decodes an AIS type 24 static data report from an already parsed sentence. Part A and part B
    /// fields are read in one sequence regardless of the part number.
    /// </summary>
    public class AisMessageType24 : AbstractAISData, IAisMessageType24
    {
        uint partnumber;
        string vesselname;
        int spare1;
        eShiptype shiptype;
        string vendorid;
        uint model;
        uint serial;
        string callsign;
        uint dimBow;
        uint dimStern;
        uint dimPort;
        uint dimStarboard;
        uint mothership_mmsi;
        int spare2;

        public AisMessageType24()
            : base(24)
        { }

        public AisMessageType24(AbstractAISData uni)
            : base(24)
        {
            this.mmsi = uni.MMSI;
            this.rawdata = uni.getRawdata();

            // Fields are read in order, so each width must match its position in the bit stream.
            // Changing one width shifts every field after it.
            this.partnumber = uni.extractUintValue(2);
            // 120 bits at six bits per character gives 20 characters. Trailing '@' padding is
            // removed after trimming whitespace.
            this.vesselname = uni.extractStringValue(120).Trim().TrimEnd('@');
            this.spare1 = uni.extractIntValue(8);
            this.shiptype = (eShiptype)uni.extractIntValue(8);

            // 18 bits gives three characters of vendor id.
            this.vendorid = uni.extractStringValue(18).Trim().TrimEnd('@');
            this.model = uni.extractUintValue(4);
            this.serial = uni.extractUintValue(20);
            // 42 bits gives seven characters of call sign.
            this.callsign = uni.extractStringValue(42).Trim().TrimEnd('@');

            this.dimBow = uni.extractUintValue(9);
            this.dimStern = uni.extractUintValue(9);
            this.dimPort = uni.extractUintValue(6);
            this.dimStarboard = uni.extractUintValue(6);
            // The mother ship MMSI occupies the same 30 bits as the four dimensions. Both are
            // filled from those bits whatever the vessel type is.
            this.mothership_mmsi = uni.extractUintValue(30);
            this.spare2 = uni.extractIntValue(6);
        }

        #region IAisMessageType24 Member

        public uint PartNumber
        {
            get { return this.partnumber; }
        }

        public string VesselName
        {
            get { return this.vesselname; }
        }

        public int Spare1
        {
            get { return this.spare1; }
        }

        public eShiptype Shiptype
        {
            get { return this.shiptype; }
        }

        public string VendorId
        {
            get { return this.vendorid; }
        }

        public uint Model
        {
            get { return this.model; }
        }

        public uint Serial
        {
            get { return this.serial; }
        }

        public string CallSign
        {
            get { return this.callsign; }
        }

        public uint DimensionToBow
        {
            get { return this.dimBow; }
        }

        public uint DimensionToStern
        {
            get { return this.dimStern; }
        }

        public uint DimensionToPort
        {
            get { return this.dimPort; }
        }

        public uint DimensionToStarboard
        {
            get { return this.dimStarboard; }
        }

        public uint Mothership_MMSI
        {
            get { return this.mothership_mmsi; }
        }

        public int Spare2
        {
            get { return this.spare2; }
        }

        #endregion
    }
}
