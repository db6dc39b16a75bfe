/*
 * Keeps timestamped histories of magnetic course and water speed taken from parsed VHW sentences
 * and reports the newest of each. add splits one sentence into the two lists, getMagneticCourse
 * and getWaterSpeed read them through the base class getNewestValue, and clearData empties both.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public class C_VHW : TrackInfoBase
    {
        private List<TTimeValue<int>> _MagneticCourse = new List<TTimeValue<int>>();
        private List<TTimeValue<double>> _WaterSpeed = new List<TTimeValue<double>>();

        public void add(TVHW VHW)
        {
            if (VHW != null)
            {
                addMagneticCourse(VHW.MagneticCourse, VHW.WaterSpeed);
                addWaterSpeed(VHW.WaterSpeed);
            }
        }
        /// <summary>
        /// A course is stored only when the same sentence also carries a water speed, so a course
        /// without a speed is dropped while the speed list is unaffected.
        /// </summary>
        private void addMagneticCourse(int? course, double? speed)
        {
            if ((course.HasValue) && (speed.HasValue))
            {
                this._MagneticCourse.Add(new TTimeValue<int>(course.Value));
            }
        }
        public int? getMagneticCourse()
        {
            int? res = getNewestValue<int>(this._MagneticCourse);
            return res.HasValue? ((int?)res.Value): (int?)null;
        }
        private void addWaterSpeed(double? speed)
        {
            if (speed.HasValue)
            {
                this._WaterSpeed.Add(new TTimeValue<double>(speed.Value));
            }
        }
        public double? getWaterSpeed()
        {
            return getNewestValue<double>(this._WaterSpeed);
        }
        public override void clearData()
        {
            _MagneticCourse.Clear();
            _WaterSpeed.Clear();
        }
    }
}
