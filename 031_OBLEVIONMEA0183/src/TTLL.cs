/*
 * Parses a TLL sentence into a TTargetLocation value holding target number, name, state, position,
 * time and raw text. Because that type is a struct, each setter copies Value, changes one field
 * and stores the copy back; changing a field through the property directly would only alter a
 * temporary copy. isValid accepts a record only when it carries a positive target number.
 */
using System;
using System.Drawing;

namespace OBLEVIO.NMEA0183
{
    /// <summary>
    /// Parser für TTLL...
    /// </summary>
    public class TTLL : AbstractNMEAData
    {
        TTargetLocation _value;
        public TTargetLocation Value
        {
            get { return _value; }
            set { _value = value; }
        }

        private void setTargetNumber(int? value)
        {
            TTargetLocation tmp = Value;
            tmp.TargetNumber = value;
            Value = tmp;
        }
        private void setTargetName(string value)
        {
            TTargetLocation tmp = Value;
            tmp.TargetName = value;
            Value = tmp;
        }
        private void setTargetState(eTargetState value)
        {
            TTargetLocation tmp = Value;
            tmp.TargetState = value;
            Value = tmp;
        }
        /// <summary>
        /// Latitude goes to X and longitude to Y of the PointF, both narrowed to float. An
        /// unavailable position leaves the previous value in place.
        /// </summary>
        private void setTargetPosition(TPosition value)
        {
            TTargetLocation tmp = Value;
            if (value.isAvailable())
            {
                tmp.Position = new PointF((float)value.getLatitude(), (float)value.getLongitude());
            }
            Value = tmp;
        }
        private void setTargetTimestamp(DateTime value)
        {
            TTargetLocation tmp = Value;
            tmp.UTCTime = value;
            Value = tmp;
        }
        private void setTargetRawdata(string rawdata)
        {
            TTargetLocation tmp = Value;
            tmp.rawdata = new TTimeValue<string>(rawdata);
            Value = tmp;
        }


        public TTLL(string data): base(data) { }

        public bool isValid()
        {
            TTargetLocation tmpvalue = Value;
            if (tmpvalue.TargetNumber != null)
            {
                tmpvalue = Value;
                return ((TTargetLocation)tmpvalue).TargetNumber.Value > 0;
            }
            return false;
        }

        /// <summary>
        /// rawdata is stored first, then the fields are read: 1 is the number, 2 to 5 the latitude
        /// and longitude with hemisphere letters, 6 the name, 7 the time and 8 the status.
        /// </summary>
        protected override void parse()
        {
            setTargetRawdata(rawdata);
            string[] messageParts = cutCRC().Split(',');

            setTargetNumber(getParamAsInt(messageParts, 1));

            setTargetName(getParam(messageParts, 6));
            // Status letters L, Q and T map to lost, query and tracking. Anything else, including
            // an empty field, becomes invalid.
            switch (getParam(messageParts, 8))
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

            string latStr = getParam(messageParts, 2);
            double? lat = parseLatitude(latStr, getParam(messageParts, 3));
            latStr = getParam(messageParts, 4);
            double? lon = parseLongitude(latStr, getParam(messageParts, 5));
            // Position is set only when both coordinates parse; otherwise it keeps its default.
            if ((lat != null) && (lon != null))
            {
                setTargetPosition(new TPosition(((double)lat), ((double)lon)));
            }

            string ttStr = getParam(messageParts, 7);       // Zeit
            int hh, mm, ss;
            // The sentence carries only a time, so it is joined with today's UTC date. A time from
            // just before midnight that is parsed just after it gets the next day's date.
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
