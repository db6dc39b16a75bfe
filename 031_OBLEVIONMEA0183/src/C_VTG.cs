/*
 * Buffers ground course, magnetic course and speed over ground from parsed VTG sentences as
 * timestamped lists. add feeds all three lists from one sentence. getGroundCourse returns the
 * newest ground course, while getMagneticCourse and getGroundSpeed pass a count on to the base
 * class getValues. add and ClearGroundCourse both take lockObj, so a trim cannot interleave with
 * an insert.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public class C_VTG : TrackInfoBase
    {
        public List<TTimeValue<int>> _GroundCourse = new List<TTimeValue<int>>();
        private List<TTimeValue<int>> _MagneticCourse = new List<TTimeValue<int>>();
        private List<TTimeValue<double>> _GroundSpeed = new List<TTimeValue<double>>();
        private object lockObj = new object();

        public void add(TVTG VTG)
        {
            lock (lockObj)
            if (VTG != null)
            {
                addGroundCourse(VTG.GroundCourse, VTG.SoG);
                addMagneticCourse(VTG.MagneticCourse, VTG.SoG);
                addGroundSpeed(VTG.SoG);
            }
        }
        /// <summary>
        /// Both course lists accept a value only when the sentence also has a speed over ground, so
        /// a VTG without a speed field adds nothing to any of the three lists.
        /// </summary>
        private void addGroundCourse(int? course, double? speed)
        {
            if ((course.HasValue) && (speed.HasValue))
            {
                this._GroundCourse.Add(new TTimeValue<int>(course.Value));
            }
        }
        public int? getGroundCourse()
        {
            int? res = getNewestValue<int>(this._GroundCourse);
            return res.HasValue ? ((int?)res.Value) : (int?)null;
        }
        private void addMagneticCourse(int? course, double? speed)
        {
            if ((course.HasValue) && (speed.HasValue))
            {
                this._MagneticCourse.Add(new TTimeValue<int>(course.Value));
            }
        }
        public List<TTimeValue<int>> getMagneticCourse(int Count)
        {
            return getValues(this._MagneticCourse, Count);
        }
        private void addGroundSpeed(double? speed)
        {
            if (speed.HasValue)
            {
                this._GroundSpeed.Add(new TTimeValue<double>(speed.Value));
            }
        }
        public List<TTimeValue<double>> getGroundSpeed(int Count)
        {
            return getValues(this._GroundSpeed, Count);
        }
        public override void clearData()
        {
            _GroundCourse.Clear();
            _MagneticCourse.Clear();
            _GroundSpeed.Clear();
        }

        /// <summary>
        /// Trims the ground course history down to the entry added last. With three entries, the
        /// third one stays as the only element; an empty list stays empty.
        /// </summary>
        public void ClearGroundCourse()
        {
            lock (lockObj)
            if (_GroundCourse.Count > 0)
            {
                TTimeValue<int> lst = _GroundCourse[_GroundCourse.Count - 1];
                _GroundCourse.Clear();
                _GroundCourse.Insert(0, lst);
            }
            else
            {
                _GroundCourse.Clear();
            }
        }
    }
}
