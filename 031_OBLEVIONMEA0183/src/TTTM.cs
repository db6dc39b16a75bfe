/*
 * Parses a TTM sentence into a TTargetMovement struct holding target number, name, state, speed,
 * direction, time and raw text. Each setter copies Value, changes one field and writes the copy
 * back, since a struct reached through a property is a temporary copy. Speed is scaled according
 * to its unit letter, and isValid requires a positive target number.
 */
using System;

namespace OBLEVIO.NMEA0183
{
    /// <summary>
    /// Parser für TTTM...
    /// </summary>
    public class TTTM : AbstractNMEAData
    {
        TTargetMovement _value;
        public TTargetMovement Value
        {
            get { return _value; }
            set { _value = value; }
        }

        private void setTargetNumber(int? value)
        {
            TTargetMovement tmp = Value;
            tmp.TargetNumber = value;
            Value = tmp;
        }
        private void setTargetName(string value)
        {
            TTargetMovement tmp = Value;
            tmp.TargetName = value;
            Value = tmp;
        }
        private void setTargetState(eTargetState value)
        {
            TTargetMovement tmp = Value;
            tmp.TargetState = value;
            Value = tmp;
        }
        private void setTargetSpeed(double? value)
        {
            TTargetMovement tmp = Value;
            tmp.Speed = value;
            Value = tmp;
        }
        private void setTargetDirection(int? value)
        {
            TTargetMovement tmp = Value;
            tmp.Direction = value;
            Value = tmp;
        }
        private void setTargetTimestamp(DateTime value)
        {
            TTargetMovement tmp = Value;
            tmp.UTCTime = value;
            Value = tmp;
        }
        private void setTargetRawdata(string rawdata)
        {
            TTargetMovement tmp = Value;
            tmp.rawdata = new TTimeValue<string>(rawdata);
            Value = tmp;
        }

        public TTTM(string data): base(data) { }
        public bool isValid()
        {
            TTargetMovement tmpvalue = Value;
            if (tmpvalue.TargetNumber != null)
            {
                tmpvalue = Value;
                return ((TTargetMovement)tmpvalue).TargetNumber.Value > 0;
            }
            return false;
        }

        /// <summary>
        /// Fields read: 1 is the number, 5 the speed, 6 the direction, 10 the speed unit, 11 the
        /// name, 12 the status and 13 the time.
        /// </summary>
        protected override void parse()
        {
            setTargetRawdata(rawdata);
            string[] messageParts = cutCRC().Split(',');

            setTargetNumber(getParamAsInt(messageParts, 1));
            setTargetName(getParam(messageParts, 11));

            // L, Q and T map to lost, query and tracking. Any other letter, or an empty field,
            // gives invalid.
            switch (getParam(messageParts, 12))
            {
                case "L":
                    setTargetState(eTargetState.lost);
                    break;
                case "Q":
                    setTargetState(eTargetState.query);
                    break;
                case "T":
                    setTargetState(eTargetState.tracking);
                    break;
                default:
                    setTargetState(eTargetState.invalid);
                    break;
            }

            double? speedVar = getParamAsDouble(messageParts, 5);
            if (speedVar != null)
            {
                // Unit S uses MphToKn, K the km/h factor and M MsToKn. Any other letter, including
                // N or none, leaves the value as sent. Example: 10 with unit K becomes about 5.4.
                switch (getParam(messageParts, 10))
                {
                    case "S": //statute miles per hour
                        speedVar *= MphToKn;
                        break;
                    case "K": //kmh
                        speedVar *= 0.5399568034557235;
                        break;
                    case "M": //m/s
                        speedVar *= MsToKn;
                        break;
                }
            }
            // Speed and direction are stored even when null, so a missing field clears any earlier
            // value.
            setTargetSpeed(speedVar);
            // Direction is parsed as a whole number.
            int? directionVar = getParamAsInt(messageParts, 6);
            setTargetDirection(directionVar);

            string ttStr = getParam(messageParts, 13);       // Zeit
            int hh, mm, ss;
            // Time is joined with the current UTC date, since this sentence has no date field. If
            // the time does not parse, UTCTime keeps its default.
            if (parseTimeString(ttStr, out  hh, out  mm, out  ss))
            {
                int year, month, day;
                year = DateTime.UtcNow.Year;
                month = DateTime.UtcNow.Month;
                day = DateTime.UtcNow.Day;
                setTargetTimestamp(new DateTime(year, month, day, hh, mm, ss));
            }
        }
    }
}
