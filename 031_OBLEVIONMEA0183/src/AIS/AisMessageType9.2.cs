/*
 * Holds an AIS message type 9 report decoded from a generic AbstractAISData. The constructor
 * copies the MMSI and raw text from the source, then reads each field by width in layout order.
 * Longitude, latitude and course are converted as they are read. The properties only return the
 * stored values.
 */
using System;

namespace OBLEVIO.NMEA0183.AIS
{
    public class AisMessageType9 : AbstractAISData, IAisMessageType9
    {
        uint altitude;
        double speed;
        uint accuracy;
        double longitude;
        double latitude;
        uint course;
        uint second;
        uint altitudeSensor;
        int regional;
        bool dte;
        int spare;
        bool assigned;
        bool raim;
        uint comFlag;
        uint comState;

        public AisMessageType9()
            : base(9)
        { }

        /// <summary>
        /// The reads pass no offsets, so their order fixes the bit layout. Inserting or resizing
        /// one read shifts all later fields.
        /// </summary>
        public AisMessageType9(AbstractAISData uni)
            : base(9)
        {
            this.mmsi = uni.MMSI;
            this.rawdata = uni.getRawdata();

            // This is 12 unsigned bits, so altitude ranges from 0 to 4095.
            this.altitude = uni.extractUintValue(12);
            // Speed is read in whole knots. For example, a raw 123 gives 123.
            this.speed = (float)uni.extractUintValue(10);
            this.accuracy = uni.extractUintValue(1);

            // Longitude is a signed 28-bit value scaled by 1/10000, so a raw 1234567 gives
            // 123.4567. The division is done in float precision.
            this.longitude = uni.extractIntValue(28) / 10000f;
            // Latitude uses 27 signed bits with the same scale, so a raw -456789 gives -45.6789.
            this.latitude = uni.extractIntValue(27) / 10000f;
            // The raw value counts tenths and is rounded to a whole number: 1234 gives 123. A
            // midpoint goes to the even neighbour, so 1225 gives 122.
            this.course = (uint)Math.Round((float)uni.extractUintValue(12) / 10, 0);
            this.second = uni.extractUintValue(6);
            this.altitudeSensor = uni.extractUintValue(1);
            this.regional = uni.extractIntValue(7);
            this.dte = uni.getBoolValue();
            this.spare = uni.extractIntValue(3);
            this.assigned = uni.getBoolValue();
            this.raim = uni.getBoolValue();
            this.comFlag = uni.extractUintValue(1);
            this.comState = uni.extractUintValue(19);
        }

        #region IAisMessageType9 Member

        public uint Altitude
        {
            get { return this.altitude; }
        }

        public double Speed
        {
            get { return this.speed; }
        }

        public uint Accuracy
        {
            get { return this.accuracy; }
        }

        public double Longitude
        {
            get { return this.longitude; }
        }

        public double Latitude
        {
            get { return this.latitude; }
        }

        public uint Course
        {
            get { return this.course; }
        }

        public uint Second
        {
            get { return this.second; }
        }

        public uint AltitudeSensor
        {
            get { return this.altitudeSensor; }
        }

        public int Regional
        {
            get { return this.regional; }
        }

        public bool DTE
        {
            get { return this.dte; }
        }

        public int Spare
        {
            get { return this.spare; }
        }

        public bool Assigned
        {
            get { return this.assigned; }
        }

        public bool Raim
        {
            get { return this.raim; }
        }

        public uint CommunicationFlag
        {
            get { return this.comFlag; }
        }

        public uint CommunicationState
        {
            get { return this.comState; }
        }

        #endregion
    }
}
