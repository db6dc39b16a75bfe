/*
 * Holds the static and voyage data of AIS message type 5. It is either decoded from a generic
 * AbstractAISData or filled from four values, and ToString encodes it back to payload text.
 * Decoding takes the MMSI and raw text from the source object, then pulls each field by width in
 * layout order. ToString writes the header and then the same fields with the same widths, so the
 * two must change together.
 */
using System;

namespace OBLEVIO.NMEA0183.AIS
{
    public class AisMessageType5 : AbstractAISData, IAisMessageType5
    {
        uint aisVersion;
        uint imo;
        string callsign;
        string vesselname;
        eShiptype shiptype;
        uint dimensionToBow;
        uint dimensionToStern;
        uint dimensionToPort;
        uint dimensionToStarboard;
        eEPFDFixType positionFixType;
        uint eta_month;
        uint eta_day;
        uint eta_hour;
        uint eta_minute;
        double draught;
        string destination;
        bool dte;
        uint spare;


        public AisMessageType5()
            : base(5)
        { }

        /// <summary>
        /// Every field not passed here keeps its default, so ToString encodes zeros for them, for
        /// example IMO 0, all dimensions 0 and draught 0.
        /// </summary>
        public AisMessageType5(uint mmsi, string callsign, string vesselname, string destination)
            : base(5)
        {
            this.mmsi = mmsi;
            this.callsign = callsign;
            this.vesselname = vesselname;
            this.destination = destination;
        }

        /// <summary>
        /// Each extract call passes only a width, so the order of the calls decides which bits each
        /// field receives. Moving or resizing one read shifts every field after it and breaks the
        /// match with ToString.
        /// </summary>
        public AisMessageType5(AbstractAISData uni)
            : base(5)
        {
            this.mmsi = uni.MMSI;
            this.rawdata = uni.getRawdata();

            this.aisVersion = uni.extractUintValue(2);
            this.imo = uni.extractUintValue(30);
            // The 42 bits carry 7 six-bit characters. Surrounding whitespace is trimmed first and
            // then trailing '@' padding, so "AB12@@@" becomes "AB12".
            this.callsign = uni.extractStringValue(42).Trim().TrimEnd('@');
            // The 120 bits give 20 characters, which are cleaned the same way as the call sign.
            this.vesselname = uni.extractStringValue(120).Trim().TrimEnd('@');
            // The raw value is cast without a range check, so a code with no named member, such as
            // 25, is kept as that number.
            this.shiptype = (eShiptype)uni.extractIntValue(8);
            this.dimensionToBow = uni.extractUintValue(9);
            this.dimensionToStern = uni.extractUintValue(9);
            this.dimensionToPort = uni.extractUintValue(6);
            this.dimensionToStarboard = uni.extractUintValue(6);

            this.positionFixType = (eEPFDFixType)uni.extractUintValue(4);
            this.eta_month = uni.extractUintValue(4);
            this.eta_day = uni.extractUintValue(5);
            this.eta_hour = uni.extractUintValue(5);
            this.eta_minute = uni.extractUintValue(6);
            // The 8-bit raw value counts tenths, so 75 gives 7.5 and the maximum 255 gives 25.5.
            this.draught = (float)uni.extractUintValue(8) / 10;

            this.destination = uni.extractStringValue(120).Trim().TrimEnd('@');
            this.dte = uni.getBoolValue();
            this.spare = uni.extractUintValue(1);
        }



        #region IAisMessageType5 Member

        public uint AisVersion
        {
            get { return this.aisVersion; }
        }

        public uint IMO
        {
            get { return this.imo; }
        }

        public string CallSign
        {
            get { return this.callsign; }
        }

        public string VesselName
        {
            get { return this.vesselname; }
        }

        public eShiptype Shiptype
        {
            get { return this.shiptype; }
        }

        public uint DimensionToBow
        {
            get { return this.dimensionToBow; }
        }

        public uint DimensionToStern
        {
            get { return this.dimensionToStern; }
        }

        public uint DimensionToPort
        {
            get { return this.dimensionToPort; }
        }

        public uint DimensionToStarboard
        {
            get { return this.dimensionToStarboard; }
        }

        public eEPFDFixType PositionFixType
        {
            get { return this.positionFixType; }
        }

        public uint ETA_Month
        {
            get { return this.eta_month; }
        }

        public uint ETA_Day
        {
            get { return this.eta_day; }
        }

        public uint ETA_Hour
        {
            get { return this.eta_hour; }
        }

        public uint ETA_Minute
        {
            get { return this.eta_minute; }
        }

        public double Draught
        {
            get { return this.draught; }
        }

        public string Destination
        {
            get { return this.destination; }
        }

        public bool DTE
        {
            get { return this.dte; }
        }

        public uint Spare
        {
            get { return this.spare; }
        }

        #endregion

        /// <summary>
        /// Builds a bit string field by field and hands it to createPayload. The widths add up to
        /// 424 bits: 6 for the type, 2 for repeat and 30 for the MMSI, then the decoded fields.
        /// String widths are given in characters, 7 and 20, which match the 42 and 120 bits read in
        /// the constructor.
        /// </summary>
        public override string ToString()
        {
            string data = string.Empty;
            data += encodeInt(this.MessageType, 6);
            data += encodeUInt(this.Repeat, 2);
            data += encodeUInt(this.MMSI, 30);
            data += encodeUInt(this.aisVersion, 2);
            data += encodeUInt(this.imo, 30);
            data += encodeString(this.callsign, 7);
            data += encodeString(this.vesselname, 20);
            data += encodeUInt((uint)this.shiptype, 8);
            data += encodeUInt(this.dimensionToBow, 9);
            data += encodeUInt(this.dimensionToStern, 9);
            data += encodeUInt(this.dimensionToPort, 6);
            data += encodeUInt(this.dimensionToStarboard, 6);
            data += encodeUInt((uint)this.positionFixType, 4);
            data += encodeUInt(this.eta_month, 4);
            data += encodeUInt(this.eta_day, 5);
            data += encodeUInt(this.eta_hour, 5);
            data += encodeUInt(this.eta_minute, 6);
            // Multiplies the draught back to tenths, and rounds it to the nearest whole tenth. For example, 7.5
            // becomes 75.
            data += encodeUInt((uint)Math.Round(this.draught * 10), 8);
            data += encodeString(this.destination, 20);
            data += encodeBool(this.dte);
            data += encodeUInt(this.spare, 1);
            return createPayload(data);
        }
    }
}
