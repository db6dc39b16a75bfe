/*
 * Collects successive RMC sentences into timestamped histories of position, UTC time, ground speed
 * and ground course, and answers newest-value and time-window queries over them. add is the only
 * writer and appends in receive order, so every list runs oldest to newest. The window queries
 * therefore walk each list backwards from the end and stop at the first sample older than the
 * window. A position is appended only when the base class's CheckValidPosition accepts it against
 * LastValidTrackInfo, which add then advances. GetMaxDrift is static and works on any course list
 * handed to it, such as pGroundCourse, while ClearGroundCourse cuts that list down to its newest
 * sample.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
    /// <summary>
    /// Same histories as C_TCLOC plus a UTC time history; add, the query methods and the clearing
    /// take the same lock.
    /// </summary>
    public class C_RMC : TrackInfoBase
    {
        /// <summary>
        /// Per-instance lock. The static GetMaxDrift takes no lock, so a caller passing
        /// pGroundCourse to it gets no locking from this class.
        /// </summary>
        private object lockObj = new object();

        /// <summary>
        /// Set by the first non-null sentence handed to add, whether valid or not. It is never
        /// reset here, not even by clearData.
        /// </summary>
        private bool RMCIsAvailable = false;
        public bool isAvailable()
        {
            return RMCIsAvailable;
        }

        /// <summary>
        /// Null is ignored. Any non-null sentence flags availability, but data is recorded only
        /// from sentences whose isValid holds. UTC time, speed and course are appended even when
        /// the position check rejects the fix, so these histories can hold entries with no matching
        /// position entry.
        /// </summary>
        public void add(TRMC RMC)
        {
            if (RMC != null)
            {
                lock (lockObj)
                {
                    RMCIsAvailable = true;
                    if (RMC.isValid())
                    {
                        // Position
                        if (((TPosition)RMC.Position).isAvailable())
                        {
                            // The fix is stamped with the current UTC clock, not with the
                            // sentence's own UTCTime field.
                            DC_TrackInfo trackInfo = new DC_TrackInfo();
                            trackInfo.CreateDZ = DateTime.UtcNow;
                            trackInfo.Latitude = ((TPosition)RMC.Position).getLatitude();
                            trackInfo.Longitude = ((TPosition)RMC.Position).getLongitude();

                            if (CheckValidPosition(LastValidTrackInfo, trackInfo))
                            {
                                // Advances only on acceptance, so each new fix is checked against
                                // the last accepted fix rather than the last one received.
                                LastValidTrackInfo = trackInfo;
                                addPosition(RMC.Position);
                            }
                        }
                        // Appended whenever the sentence is valid. Each helper drops a null field,
                        // so the histories can differ in length.
                        addUTCTime(RMC.UTCTime);
                        addGroundSpeed(RMC.SoG);
                        addGroundCourse(RMC.CoG, RMC.SoG);
                    }
                }
            }
        }

        #region Position
        private List<TTimeValue<TPosition>> pPosition = new List<TTimeValue<TPosition>>();
        /// <summary>
        /// add reaches this only after isValid has confirmed that Position is non-null, so the cast
        /// has a value.
        /// </summary>
        private void addPosition(TPosition? Position)
        {
            pPosition.Add(new TTimeValue<TPosition>((TPosition)Position));
        }
        public TPosition? getPosition()
        {
            lock (lockObj)
            {
                return getNewestValue(pPosition);
            }
        }
        #endregion
        #region UTCTime
        private List<TTimeValue<DateTime>> pUTCTime = new List<TTimeValue<DateTime>>();
        /// <summary>
        /// Null times, such as those from a sentence whose time field did not parse, are skipped.
        /// </summary>
        private void addUTCTime(DateTime? dt)
        {
            if (dt != null)
            {
                pUTCTime.Add(new TTimeValue<DateTime>((DateTime)dt));
            }
        }
        /// <summary>
        /// Preloads result with the current UTC clock. On false (no time recorded yet, or after
        /// clearData) the caller still holds a usable time; on true it holds the newest parsed
        /// sentence time. The history is read under the lock, but result is assigned after the lock
        /// is released.
        /// </summary>
        public bool getUTCTime(ref DateTime result)
        {
            result = DateTime.UtcNow;
            DateTime? dt;
            lock (lockObj)
            {
                dt = getNewestValue(pUTCTime) as DateTime?;
            }
            if (dt != null)
            {
                result = (DateTime)dt;
                return true;
            }
            return false;
        }
        #endregion
        #region GroundSpeed
        private List<TTimeValue<double>> pGroundSpeed = new List<TTimeValue<double>>();
        private void addGroundSpeed(double? GroundSpeed)
        {
            if (GroundSpeed != null)
            {
                pGroundSpeed.Add(new TTimeValue<double>((double)GroundSpeed));
            }
        }
        public double? getGroundSpeed()
        {
            lock (lockObj)
            {
                return getNewestValue(pGroundSpeed);
            }
        }
        /// <summary>
        /// Walks back from the newest sample while its Received stamp lies within ts of now, and
        /// stops at the first older one, relying on append order. Returns null only for an empty
        /// history. If the newest sample is already older than ts, the loop takes nothing and
        /// double.MaxValue is returned. Example: ts 10 s with samples 5.0 (2 s old), 4.2 (6 s old)
        /// and 3.0 (15 s old) yields 4.2.
        /// </summary>
        public double? getMinGroundSpeed(TimeSpan ts)
        {
            double? minGroundSpeed = null;
            // Without braces, the lock covers the whole if statement that follows, including the
            // walk.
            lock (lockObj)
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
        /// Maximum counterpart of getMinGroundSpeed. With no sample inside the window it returns
        /// double.MinValue; the example samples above yield 5.0.
        /// </summary>
        public double? GetMaxGroundSpeed(TimeSpan ts)
        {
            double? maxGroundSpeed = null;
            lock (lockObj)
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
        /// readonly fixes only the reference. add, ClearGroundCourse and clearData still change the
        /// contents, and because the list is public it can be passed to GetMaxDrift.
        /// </summary>
        public readonly List<TTimeValue<int>> pGroundCourse = new List<TTimeValue<int>>();
        /// <summary>
        /// Keeps the course only when a speed is present too; the speed value itself is not stored.
        /// </summary>
        private void addGroundCourse(int? course, double? speed)
        {
            if (course != null && speed != null)
            {
                pGroundCourse.Add(new TTimeValue<int>((int)course));
            }
        }
        /// <summary>
        /// Null when the newest value is null; otherwise the value is unboxed and returned as a new
        /// int?.
        /// </summary>
        public int? getGroundCourse()
        {
            int? course;
            lock (lockObj)
            {
                course = getNewestValue(pGroundCourse) as int?;
            }
            if (course != null)
            {
                return new int?((int)course);
            }
            return null;
        }

        /// <summary>
        /// Uses the same backward window walk as getMinGroundSpeed over whole degrees. The
        /// comparison is plain integer, with no wrap at north: samples 350 and 10 give a minimum of
        /// 10 here and a maximum of 350 in GetMaxGroundCourse. With no sample in the window,
        /// int.MaxValue is returned.
        /// </summary>
        public int? GetMinGroundCourse(TimeSpan ts)
        {
            int? minGroundCourse = null;
            lock (lockObj)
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
        /// <summary>
        /// With no sample in the window, int.MinValue is returned.
        /// </summary>
        public int? GetMaxGroundCourse(TimeSpan ts)
        {
            int? maxGroundCourse = null;
            lock (lockObj)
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
        /// Measures how far the course has swung, in degrees, or returns -1 when averaging lacks
        /// history. With seconds at or below zero it compares AktCourse with every sample of the
        /// last 60 s. Otherwise it compares the average of the last seconds with the average of the
        /// seconds before that. KursAlt and KursNeu report the two courses compared, and both are
        /// reduced below 360 on every exit.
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
                    // Peak mode: KursNeu becomes AktCourse, and KursAlt becomes the sample
                    // furthest from it the shorter way round. Each branch folds the raw difference
                    // into 0..180. AktCourse 350 against sample 10 gives 340, so the first branch
                    // yields 10+360-350 = 20; AktCourse 10 against 350 gives -340, and the second
                    // branch yields 20. KursAlt changes only on a strictly larger difference, so
                    // ties keep the newer sample. If every difference is 0, or the newest sample
                    // is older than 60 s, KursAlt keeps the caller's value and the result is 0.
                    if (seconds <= 0)
                    {
                        int idx = lstGroundCourse.Count - 1;
                        int KursDifferenz = 0;

                        TimeSpan ts = new TimeSpan(0, 0, 60);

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


                        // The oldest sample must be at least 2 × seconds old so that both windows
                        // can be filled from history. Otherwise -1 is returned and KursNeu and
                        // KursAlt are only normalized.
                        if (lstGroundCourse[0].Received <= (DateTime.UtcNow.AddSeconds(-((double)seconds * 2))))
                        {
                            List<int> lstKurs = new List<int>();
                            List<int> lstHilfsKurs = new List<int>();

                            int MaxKursWert = 0;

                            // The first loop fills lstKurs with samples from the last seconds. The
                            // second loop continues from where the first stopped and fills
                            // lstHilfsKurs with samples received between seconds and 2 × seconds
                            // ago, since Received + ts > now − seconds means received within 2 ×
                            // seconds.
                            while (lstGroundCourse[idx].Received + ts > DateTime.UtcNow)
                            {
                                KursWert = lstGroundCourse[idx].Value;
                                lstKurs.Add(KursWert);

                                // MaxKursWert is the largest course over both windows and serves
                                // as the common reference for unwrapping.
                                MaxKursWert = Math.Max(KursWert, MaxKursWert);

                                idx--;
                                if (idx < 0) break;
                            }

                            while (idx >= 0 && lstGroundCourse[idx].Received + ts > (DateTime.UtcNow.AddSeconds(-(double)seconds)))
                            {
                                KursWert = lstGroundCourse[idx].Value;
                                lstHilfsKurs.Add(KursWert);

                                MaxKursWert = Math.Max(KursWert, MaxKursWert);

                                idx--;
                            }

                            // If a window is empty, its average falls back to the value the caller
                            // passed in KursNeu or KursAlt.
                            int NeuAvgWert = KursNeu;       // Ausgabe
                            int sum = 0;
                            if (lstKurs.Count > 0)
                            {
                                foreach (int k in lstKurs)
                                {
                                    // Any course more than 180 below MaxKursWert is lifted by 360,
                                    // so values either side of north average together. Example: an
                                    // old window of 350 and 354 and a new window of 10 and 20 give
                                    // MaxKursWert 354. The new values become 370 and 374 and
                                    // average 372; the old ones average 352. Integer division
                                    // truncates.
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

                            // Both averages share one unwrapping reference, so their difference is
                            // folded into 0..180 only once. In the example, 372 − 352 = 20 takes
                            // the last branch and 20 is returned.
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

            // Both outputs are only ever reduced, never raised: 372 becomes 12, while a negative
            // value passed in by the caller stays negative.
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
            // Leaves only the newest sample. It keeps its original Received stamp, so it drops out
            // of the windowed queries once it is older than the window. An empty list stays empty.
            lock (lockObj)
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
        /// Empties all four histories under the lock. RMCIsAvailable and LastValidTrackInfo are
        /// left as they are, so the next fix is still checked against the last one accepted before
        /// clearing.
        /// </summary>
        public override void clearData()
        {
            lock (lockObj)
            {
                pPosition.Clear();
                pUTCTime.Clear();
                pGroundSpeed.Clear();
                pGroundCourse.Clear();
            }
        }
    }
}
