using System;

namespace OBLEVIO.NMEA0183.AIS
{
    /// <summary>
    /// Class A position report. It is used for types 1 to 3 and can encode itself back to a
    /// payload.
    /// </summary>
    public class AisMessageType1 : AbstractAISData, IAisMessageType1, IAisUniversal
    {
        #region AisMessageType1_3 members


        private eNavigationStatus status = eNavigationStatus.Not_defined;      // AIS navigational status; 127 = Default (see Table 19)
        private int turn;
        private double speed;                            // GNSSSpeed over ground in 1/10 knot steps (0-102.2 knots) 1023 = not available,  1022 = 102.2 knots or higher
        private bool accuracy;       // GNSSPosition accuracy, 1 = highv (≤ 10 m) = Default. ,0 = low (>10 m), = default 
        private double longitude;                  // Latitude and longitude in 1/10000 of arc min (0x6791AC0 = N 90° or E 180° = (lat/lon not available)
        private double latitude;

        // radian: The maximum value in this field (360 decimal) indicates 'not available' and is also the default value.
        private uint course;                // Course over ground in 1/10=, 0-3599, 3600 (E10h) = not available, 3601-4095 should not be used
        private uint heading;                 // degree: True heading, 0-359 (degrees) and 511 = not available = default. 
        private uint second;                   // Second of UTC timestamp, 0-59; 60 if time stamp is not available; 61 if positioning system is in manual input mode; 62 if electronic positioning system is in estimation mode (FA, DR); 63 if the positioning system is inoperative. 
        private eManeuverIndicator maneuver;                 // special maneuver indicator; Not available = default; See Table 20 (A.39.1.2) 
        private int spare;                    // Not used. Should be 0 
        private bool raim;                       // RAIM flag (see A.2),
        private uint radio;                // see § 3.3.7.2 

        #endregion

        #region AisMessageType1 Members

        public AisMessageType1()
            : base(1)
        { }

        /// <summary>
        /// Builds a report for encoding. Fields not given stay 0, the status is Not_defined, and
        /// the base sets repeat 3 and a single fragment.
        /// </summary>
        public AisMessageType1(uint mmsi, double latitude, double longitude, double speed, uint course)
            : base(1)
        {
            this.mmsi = mmsi;
            this.latitude = latitude;
            this.longitude = longitude;
            this.speed = speed;
            this.course = course;
        }

        /// <summary>
        /// Starts at bit 38, as set by getAisMessage. Turn is a signed 8-bit value, so "11111111"
        /// reads as -1.
        /// </summary>
        public AisMessageType1(AbstractAISData uni)
            : base(uni.MessageType)
        {
            mmsi = uni.MMSI;
            repeat = uni.Repeat;
            rawdata = uni.getRawdata();

            this.status = (eNavigationStatus)uni.extractUintValue(4);
            this.turn = uni.extractIntValue(8);
            // Speed is in tenths of a knot, so 102 gives 10.2.
            this.speed = ((float)uni.extractUintValue(10)) / 10;
            this.accuracy = uni.getBoolValue();
            this.longitude = ((float)uni.extractIntValue(28)) / 10000;
            this.latitude = ((float)uni.extractIntValue(27)) / 10000;
            // Course is rounded to whole degrees. ToString multiplies it by 10 again, so the
            // tenths do not survive a decode and re-encode round trip.
            this.course = (uint)Math.Round(((float)uni.extractUintValue(12)) / 10);
            this.heading = uni.extractUintValue(9);
            this.second = uni.extractUintValue(6);
            this.maneuver = (eManeuverIndicator)uni.extractUintValue(2);
            this.spare = uni.extractIntValue(3);
            this.raim = uni.getBoolValue();
            this.radio = uni.extractUintValue(19);
        }

        /// <summary>
        /// Returns only the armoured payload, not a whole sentence. The fields total 168 bits,
        /// which gives 28 characters.
        /// </summary>
        public override string ToString()
        {
            string result = string.Empty;
            result += encodeInt(this.MessageType, 6);                               // 0-5   uint     Message ID Type 1, 2 or 3 | Yes | Yes 
            result += encodeUInt(this.Repeat, 2);                                  // 6-7   uint     Repeat Indicator | No | No 
            result += encodeUInt(this.MMSI, 30);                                  // 8-37  uint     userid (MMSI) Valid MMSI, MMAB~MMAC 30 bits binary = MMSI | Yes | No 
            result += encodeUInt((uint) this.Status, 4);                               // 38-41 enum     Status 4 bits binary                                            | Yes | No 
            result += encodeInt(this.Turn, 8);                                  // 42-49 int8     Turn 8 bits int                                                 | No  | Yes 
            // The multiplication by 10 is truncated toward zero: 12.37 gives 123.
            result += encodeUInt((uint)(this.Speed*10), 10);                               // 50-59 uint10   Speed 10 bits uint (SOG)                                        | No  | Yes 
            result += encodeBool(this.Accuracy);                                    // 60    boolean  Accuracy 1 bit binary X 1= high, 0 = low (position)               | No  | No 
            // Minutes times 10000, cast to int, which truncates.
            result += encodeInt((int)(this.Longitude * 10000), 28);                             // 61-88 int28    Longitude 28 bits int                                           | No  | Yes 
            result += encodeInt((int)(this.Latitude * 10000), 27);                              // 89-115 int27   Latitude 27 bits int                                            | No  | Yes 
            result += encodeUInt(this.Course * 10, 12);                                // 116-127 uint12 Course 12 bits uint (COG)                                       | No  | Yes 
            result += encodeUInt(this.Heading, 9);                                 // 128-136 uint9  Heading 9 bits uint (HDT)                                       | No  | No 
            result += encodeUInt(this.Second, 6);                                  // 137-142 uint   Second 6 bits uint (UTC)                                        | No  | No 
            result += encodeUInt((uint)this.Maneuver, 2);                               // 143-144 uint2  Maneuver    2 bits uint (MMI)                                   | No  | No 
            result += encodeInt(this.Spare, 3);                                    // 145-147 -      Spare 3 bits                                                    | No  | No 
            result += encodeBool(this.raim);                                        // 148     Boolean  RAIM flag     1 bit boolean                                   | No  | No 
            result += encodeUInt(this.Radio, 19);                                  // 149-167 uint19 Communication state 19 bits                                     | No  | No 
            
            return createPayload(result);
        }

        #endregion

        #region Public properties
        public eNavigationStatus Status { get { return status; } set { this.status = value; } }
        public int Turn { get { return turn; } set { this.turn = value; } }
        public double Speed { get { return speed; } set { this.speed = value; } }
        public bool Accuracy { get { return accuracy; } set { this.accuracy = value; } }
        public double Longitude { get { return longitude; } set { this.longitude = value; } }
        public double Latitude { get { return latitude; } set { this.latitude = value; } }
        public uint Course { get { return course; } set { this.course = value; } }

        public uint Heading { get { return heading; } set { this.heading = value; } }
        public uint Second { get { return second; } set { this.second = value; } }
        public eManeuverIndicator Maneuver { get { return maneuver; } set { this.maneuver = value; } }
        public int Spare { get { return spare; } set { this.spare = value; } }
        public bool Raim { get { return raim; } set { this.raim = value; } }
        public uint Radio { get { return radio; } set { this.radio = value; } }

        #endregion
    }
    /// <summary>
    /// Type 2 shares the type-1 layout.
    /// </summary>
    public class AisMessageType2 : AisMessageType1
    {
        public AisMessageType2(AbstractAISData universal) : base(universal) { }
    }
}
