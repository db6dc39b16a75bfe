/*
 * Collects TCLOC sentences into timestamped position, ground speed and ground course histories,
 * and answers newest-value and time-window queries on them. No lock is taken, so concurrent add
 * and query calls are not serialized here. add appends in receive order, so each list runs oldest
 * to newest and the window queries walk back from the end. A fix is recorded only when
 * CheckValidPosition accepts it against LastValidTrackInfo. GetMaxDrift is static and works on any
 * course list, such as pGroundCourse, and ClearGroundCourse trims that list to its newest sample.
 */
using System;
using System.Device.Location;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    public class C_TCLOC : TrackInfoBase
    {
        /// <summary>
        /// Set by the first non-null sentence passed to add, whether valid or not. clearData does
        /// not reset it.
        /// </summary>
        private bool RMCIsAvailable = false;
        public bool isAvailable()
        {
            return RMCIsAvailable;
        }

        /// <summary>
        /// Null is ignored, and only sentences whose isValid holds are recorded. Speed and course
        /// are appended even when the fix is missing or rejected, so the three histories can differ
        /// in length.
        /// </summary>
        public void add(TTCLOC TCLOC)
        {
            if (TCLOC != null)
            {
                RMCIsAvailable = true;
                if (TCLOC.isValid())
                {
                    // Position
                    if (TCLOC.Position.Value.isAvailable())
                    {

                        // Stamped with the current UTC clock. This class keeps no time history of
                        // its own.
                        DC_TrackInfo trackInfo = new DC_TrackInfo();
                        trackInfo.CreateDZ = DateTime.UtcNow;
                        trackInfo.Latitude = TCLOC.Position.Value.getLatitude();
                        trackInfo.Longitude = TCLOC.Position.Value.getLongitude();

                        if (CheckValidPosition(LastValidTrackInfo, trackInfo))
                        {
                            // Advances only on acceptance, so each new fix is checked against the
                            // last accepted one rather than the last received.
                            LastValidTrackInfo = trackInfo;
                            addPosition(TCLOC.Position);
                        }
                    }

                    // nach C_RMC, da hier auch auf die Position zugegriffen wird
                    addGroundSpeed(TCLOC.SoG);
                    addGroundCourse(TCLOC.CoG, TCLOC.SoG);
                }
            }
        }

        #region Position
        private List<TTimeValue<TPosition>> pPosition = new List<TTimeValue<TPosition>>();
        /// <summary>
        /// Reached only after isAvailable was checked on the same Position.Value, so the cast has a
        /// value.
        /// </summary>
        private void addPosition(TPosition? Position)
        {
            pPosition.Add(new TTimeValue<TPosition>((TPosition)Position));
        }
        public TPosition? getPosition()
        {
            return getNewestValue(pPosition);
        }
        #endregion
        #region GroundSpeed
        private List<TTimeValue<double>> pGroundSpeed = new List<TTimeValue<double>>();
        /// <summary>
        /// Null speeds are skipped.
        /// </summary>
        private void addGroundSpeed(double? GroundSpeed)
        {
            if (GroundSpeed != null)
            {
                pGroundSpeed.Add(new TTimeValue<double>((double)GroundSpeed));
            }
        }
        public double? getGroundSpeed()
        {
            return getNewestValue(pGroundSpeed);
        }
        /// <summary>
        /// Walks back from the newest sample while it was received within ts of now, and stops at
        /// the first older one. Returns null only for an empty list. When the newest sample is
        /// already older than ts, the result is double.MaxValue. Example: ts 30 s with 6.1 received
        /// 5 s ago, 5.8 received 20 s ago and 4.0 received 40 s ago yields 5.8.
        /// </summary>
        public double? getMinGroundSpeed(TimeSpan ts)
        {
            double? minGroundSpeed = null;
            if (pGroundSpeed.Count > 0)
            {
                int idx = pGroundSpeed.Count - 1;
                double speed = double.MaxValue;
                if (idx >= 0)
                {
                    while (pGroundSpeed[idx].Received + ts > DateTime.UtcNow)
                    {
                        speed = Math.Min(pGroundSpeed[idx].Value, speed);
                        idx--;
                        if (idx < 0) break;
                    }
                }
                minGroundSpeed = speed;
            }
            return minGroundSpeed;
        }
        /// <summary>
        /// Maximum counterpart of getMinGroundSpeed. The example above yields 6.1, and a window
        /// with no sample yields double.MinValue.
        /// </summary>
        public double? GetMaxGroundSpeed(TimeSpan ts)
        {
            double? maxGroundSpeed = null;
            if (pGroundSpeed.Count > 0)
            {
                int idx = pGroundSpeed.Count - 1;
                double speed = double.MinValue;
                if (idx >= 0)
                {
                    while (pGroundSpeed[idx].Received + ts > DateTime.UtcNow)
                    {
                        speed = Math.Max(pGroundSpeed[idx].Value, speed);
                        idx--;
                        if (idx < 0) break;
                    }
                }
                maxGroundSpeed = speed;
            }
            return maxGroundSpeed;
        }
        #endregion
        #region GroundCourse
        /// <summary>
        /// readonly fixes only the reference. The contents change through add, ClearGroundCourse
        /// and clearData, and the list can be passed to GetMaxDrift.
        /// </summary>
        public readonly List<TTimeValue<int>> pGroundCourse = new List<TTimeValue<int>>();
        /// <summary>
        /// Stores the course only if a speed came with it; the speed itself is not kept.
        /// </summary>
        private void addGroundCourse(int? course, double? speed)
        {
            if (course != null && speed != null)
            {
                pGroundCourse.Add(new TTimeValue<int>((int)course));
            }
        }
        public int? getGroundCourse()
        {
            int? course = getNewestValue(pGroundCourse) as int?;
            if (course != null)
            {
                return new int?((int)course);
            }
            return null;
        }

        /// <summary>
        /// Whole degrees are compared as plain integers, so 355 and 5 give a minimum of 5 here and
        /// a maximum of 355 in GetMaxGroundCourse. No sample in the window yields int.MaxValue here
        /// and int.MinValue there.
        /// </summary>
        public int? GetMinGroundCourse(TimeSpan ts)
        {
            int? minGroundCourse = null;
            if (pGroundCourse.Count > 0)
            {
                int idx = pGroundCourse.Count - 1;
                int course = int.MaxValue;
                if (idx >= 0)
                {
                    while (pGroundCourse[idx].Received + ts > DateTime.UtcNow)
                    {
                        course = Math.Min(pGroundCourse[idx].Value, course);
                        idx--;
                        if (idx < 0) break;
                    }
                }
                minGroundCourse = course;
            }
            return minGroundCourse;
        }
        public int? GetMaxGroundCourse(TimeSpan ts)
        {
            int? maxGroundCourse = null;
            if (pGroundCourse.Count > 0)
            {
                int idx = pGroundCourse.Count - 1;
                int course = int.MinValue;
                if (idx >= 0)
                {
                    while (pGroundCourse[idx].Received + ts > DateTime.UtcNow)
                    {
                        course = Math.Max(pGroundCourse[idx].Value, course);
                        idx--;
                        if (idx < 0) break;
                    }
                }
                maxGroundCourse = course;
            }
            return maxGroundCourse;
        }

        /// <summary>
        /// Returns the course swing in degrees, or -1 when averaging lacks history. KursAlt and
        /// KursNeu report the two courses compared, reduced below 360 on every exit. A seconds
        /// value at or below zero selects peak mode over the last 60 s; a positive value compares
        /// two consecutive averaged windows.
        /// </summary>
        public static int GetMaxDrift(List<TTimeValue<int>> lstGroundCourse, int AktCourse, int seconds, ref int KursAlt, ref int KursNeu)
        {
            // Kurs-oben:Kurs-mitte:Kurs-unten = GroundCourse-Werte in Winkelgrad

            int result = 0;
            if (lstGroundCourse.Count > 0)
            {
                int KursWert = 0;
                if ((lstGroundCourse.Count - 1) >= 0)
                {
                    if (seconds <= 0)
                    {
                        int idx = lstGroundCourse.Count - 1;
                        int KursDifferenz = 0;

                        TimeSpan ts = new TimeSpan(0, 0, 60);

                        // Peak mode: each sample's difference from AktCourse is folded into 0..180
                        // the shorter way round. For example, AktCourse 5 against sample 355 gives
                        // -350, and the second branch returns 5−355+360 = 10. The largest
                        // difference is returned and its sample goes to KursAlt, which changes
                        // only on a strictly larger value.
                        KursNeu = AktCourse;        // Ausgabe

                        while (lstGroundCourse[idx].Received + ts > DateTime.UtcNow)
                        {
                            KursWert = lstGroundCourse[idx].Value;

                            if ((AktCourse - KursWert) > 180)
                            {
                                if (((KursWert + 360) - AktCourse) > KursDifferenz)
                                {
                                    KursAlt = KursWert;             // Ausgabe
                                }
                                KursDifferenz = Math.Max((KursWert + 360 - AktCourse), KursDifferenz);
                            }
                            else if ((AktCourse - KursWert) < -180)
                            {
                                if ((AktCourse - KursWert + 360) > KursDifferenz)
                                {
                                    KursAlt = KursWert;             // Ausgabe
                                }
                                KursDifferenz = Math.Max((AktCourse - KursWert + 360), KursDifferenz);
                            }
                            else if (AktCourse - KursWert < 0)
                            {
                                if ((KursWert - AktCourse) > KursDifferenz)
                                {
                                    KursAlt = KursWert;             // Ausgabe
                                }
                                KursDifferenz = Math.Max((KursWert - AktCourse), KursDifferenz);
                            }
                            else
                            {
                                if ((AktCourse - KursWert) > KursDifferenz)
                                {
                                    KursAlt = KursWert;             // Ausgabe
                                }
                                KursDifferenz = Math.Max((AktCourse - KursWert), KursDifferenz);
                            }

                            idx--;
                            if (idx < 0) break;
                        }
                        result = KursDifferenz;
                    }
                    else
                    {
                        // Mittelwert

                        int idx = lstGroundCourse.Count - 1;
                        TimeSpan ts = new TimeSpan(0, 0, seconds);


                        // Averaging needs the oldest sample to be at least 2 × seconds old;
                        // otherwise -1 is returned.
                        if (lstGroundCourse[0].Received <= (DateTime.UtcNow.AddSeconds(-((double)seconds * 2))))
                        {
                            List<int> lstKurs = new List<int>();
                            List<int> lstHilfsKurs = new List<int>();

                            int MaxKursWert = 0;

                            while (lstGroundCourse[idx].Received + ts > DateTime.UtcNow)
                            {
                                KursWert = lstGroundCourse[idx].Value;
                                lstKurs.Add(KursWert);

                                MaxKursWert = Math.Max(KursWert, MaxKursWert);

                                idx--;
                                if (idx < 0) break;
                            }

                            // Continues from where the first loop stopped and gathers the samples
                            // received between seconds and 2 × seconds ago, which form the earlier
                            // window.
                            while (idx >= 0 && lstGroundCourse[idx].Received + ts > (DateTime.UtcNow.AddSeconds(-(double)seconds)))
                            {
                                KursWert = lstGroundCourse[idx].Value;
                                lstHilfsKurs.Add(KursWert);

                                MaxKursWert = Math.Max(KursWert, MaxKursWert);

                                idx--;
                            }

                            // An empty window leaves the caller's value as its average.
                            int NeuAvgWert = KursNeu;       // Ausgabe
                            int sum = 0;
                            if (lstKurs.Count > 0)
                            {
                                foreach (int k in lstKurs)
                                {
                                    // Courses more than 180 below the largest course seen in
                                    // either window are raised by 360 before averaging. Example: a
                                    // new window of 2 and 8 and an old window of 356 and 358 give
                                    // reference 358. The new values become 362 and 368 with
                                    // average 365, the old average is 357, and the drift is 8.
                                    // KursNeu is then reduced to 5.
                                    sum += k + (Convert.ToInt32((MaxKursWert - k) > 180) * 360);
                                }

                                NeuAvgWert = (int)sum / lstKurs.Count;      // Sollwert
                            }

                            int AltAvgWert = KursAlt;       // Ausgabe
                            sum = 0;

                            if (lstHilfsKurs.Count > 0)
                            {
                                foreach (int k in lstHilfsKurs)
                                {
                                    sum += k + (Convert.ToInt32((MaxKursWert - k) > 180) * 360);
                                }

                                AltAvgWert = (int)sum / lstHilfsKurs.Count; // Wert der vorigen seconds
                            }

                            KursNeu = NeuAvgWert;           // Ausgabe
                            KursAlt = AltAvgWert;           // Ausgabe

                            int KursAbtrift = 0;

                            if ((NeuAvgWert - AltAvgWert) > 180)
                            {
                                KursAbtrift = Math.Max(AltAvgWert + 360 - NeuAvgWert, KursAbtrift);
                            }
                            else if ((NeuAvgWert - AltAvgWert) < -180)
                            {
                                KursAbtrift = Math.Max(NeuAvgWert - AltAvgWert + 360, KursAbtrift);
                            }
                            else if ((NeuAvgWert - AltAvgWert) < 0)
                            {
                                KursAbtrift = Math.Max(AltAvgWert - NeuAvgWert, KursAbtrift);
                            }
                            else
                            {
                                KursAbtrift = Math.Max(NeuAvgWert - AltAvgWert, KursAbtrift);
                            }

                            result = KursAbtrift;
                        }
                        else
                        {
                            // not enough data.. wait a 2 x seconds
                            result = -1;
                        }
                    }
                }
            }

            // Values at or above 360 are reduced; the subtraction never raises a negative value.
            while (KursNeu >= 360)
            {
                KursNeu -= 360;         // Ausgabe
            }
            while (KursAlt >= 360)
            {
                KursAlt -= 360;         // Ausgabe
            }

            return result;

        }

        /// <summary>
        /// Nach der visuellen Abtrift soll der Kurs nachnivelliert werden.
        /// Damit der während der Abtrift-Messung registrierte Drift Max nicht verlorengeht, 
        /// löschen wir die bisherigen gemessenen Kurse und setzen den letzte Messung als 
        /// Zentrum für die kommenden Abtrift-Messungen.
        /// </summary>
        public void ClearGroundCourse()
        {
            // The kept entry retains its original Received stamp, so it leaves every windowed
            // query once it is older than the window. An empty list is simply cleared.
            if (pGroundCourse.Count > 0)
            {
                TTimeValue<int> pLastGroundCourse = pGroundCourse[pGroundCourse.Count - 1];
                pGroundCourse.Clear();
                pGroundCourse.Insert(0, pLastGroundCourse);
            }
            else
            {
                pGroundCourse.Clear();
            }
        }
        #endregion
        /// <summary>
        /// Clears the three histories without touching RMCIsAvailable or LastValidTrackInfo.
        /// </summary>
        public override void clearData()
        {
            pPosition.Clear();
            pGroundSpeed.Clear();
            pGroundCourse.Clear();
        }
    }
}
