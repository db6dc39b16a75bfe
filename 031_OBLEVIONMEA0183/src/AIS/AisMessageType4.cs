/*
 * Decodes the body of a header-parsed AIS type 4 message: a UTC date and time, a position, the fix
 * type and status fields. The constructor reads 130 bits in wire order from the source message's
 * cursor, starting after the 38-bit header, 168 bits in all.
 */
namespace OBLEVIO.NMEA0183.AIS
{
    public class AisMessageType4 : AbstractAISData, IAisMessageType4, IAisUniversal
    {
        private uint year;                          // Time (see type 17 for D)
        private uint month;
        private uint day;
        private uint hour;
        private uint minute;
        private uint second;
        private bool accuracy;
        private double longitude;                  // Latitude and longitude in 1/10000 of arc min (0x6791AC0 = N 90° or E 180° = (lat/lon not available)
        private double latitude;
        private eEPFDFixType positionFixType;
        private uint spare1;
        private bool raim;                       // RAIM flag (see A.2),
        private uint sotdma_state;

        public AisMessageType4()
            : base(4)
        {

        }

        /// <summary>
        /// Field widths, read in order: year 14, month 4, day 5, hour 5, minute 6, second 6,
        /// accuracy 1, longitude 28, latitude 27, fix type 4, spare 10, RAIM 1, state 19. Unsigned
        /// fields past the end of the bits read as 0, and flags read as false.
        /// </summary>
        public AisMessageType4(AbstractAISData uni)
            : base(4)
        {
            mmsi = uni.MMSI;
            rawdata = uni.getRawdata();

            year = uni.extractUintValue(14);
            month = uni.extractUintValue(4);
            day = uni.extractUintValue(5);
            hour = uni.extractUintValue(5);
            minute = uni.extractUintValue(6);
            second = uni.extractUintValue(6);
            accuracy = uni.getBoolValue();

            // The signed raw value in 1/10000 minute becomes minutes: -6000000 gives -600, which
            // is -10 degrees. Missing bits give Int32.MinValue here rather than 0.
            longitude = ((float)uni.extractIntValue(28)) / 10000;
            latitude = ((float)uni.extractIntValue(27)) / 10000;
            positionFixType = (eEPFDFixType)uni.extractUintValue(4);

            spare1 = uni.extractUintValue(10);
            raim = uni.getBoolValue();
            sotdma_state = uni.extractUintValue(19);
        }
        public uint Year { get { return year; } }
        public uint Month { get { return month; } }
        public uint Day { get { return day; } }
        public uint Hour { get { return hour; } }
        public uint Minute { get { return minute; } }
        public uint Second { get { return second; } }
        /// <summary>
        /// Only accuracy and position have setters; every other field is set only by decoding.
        /// </summary>
        public bool Accuracy { get { return accuracy; } set { this.accuracy = value; } }
        public double Longitude { get { return longitude; } set { this.longitude = value; } }
        public double Latitude { get { return latitude; } set { this.latitude = value; } }
        public eEPFDFixType PositionFixType { get { return positionFixType; } }
        public uint Spare1 { get { return spare1; } }
        public bool Raim { get { return raim; } }
        public uint SOTDMAstate { get { return sotdma_state; } }
    }
}
