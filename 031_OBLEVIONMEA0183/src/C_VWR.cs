/*
 * Holds timestamped histories of relative wind direction and relative wind speed from parsed VWR
 * sentences. add stores each value that is not null, getWindCourseRelativ and getWindSpeedRelativ
 * pass a count on to the base class getValues, and clearData empties both lists.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public class C_VWR : TrackInfoBase
    {
        private List<TTimeValue<int>> _WindCourseRelativ = new List<TTimeValue<int>>();
        private List<TTimeValue<double>> _WindSpeedRelativ = new List<TTimeValue<double>>();

        public void add(TVWR VWR)
        {
            if (VWR != null) 
            {
                addWindCourseRelativ(VWR.WindCourseRelativ);
                addWindSpeedRelativ(VWR.WindSpeedRelativ);
            }
        }
        /// <summary>
        /// Direction and speed are stored independently. A sentence that carries only one of them
        /// grows just that list, so the two lists can differ in length.
        /// </summary>
        private void addWindCourseRelativ(int? value)
        {
            if (value.HasValue)
            {
                this._WindCourseRelativ.Add(new TTimeValue<int>(value.Value));
            }
        }
        public List<TTimeValue<int>> getWindCourseRelativ(int Count)
        {
            return getValues(this._WindCourseRelativ, Count);
        }
        private void addWindSpeedRelativ(double? value)
        {
            if (value.HasValue)
            {
                this._WindSpeedRelativ.Add(new TTimeValue<double>(value.Value));
            }
        }
        public List<TTimeValue<double>> getWindSpeedRelativ(int Count)
        {
            return getValues<double>(this._WindSpeedRelativ,Count);
        }
        public override void clearData()
        {
            _WindCourseRelativ.Clear();
            _WindSpeedRelativ.Clear();
        }
    }
}
