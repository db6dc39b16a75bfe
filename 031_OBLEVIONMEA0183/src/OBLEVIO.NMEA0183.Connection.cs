/*
 * Keeps one collector per NMEA sentence type and answers navigation questions by choosing among
 * them in a fixed order of preference. Parsed sentences feed the C_ fields. Getters such as
 * getGroundCourse or getLuftdruck ask the first source and fall through with ?? when it has
 * nothing, and the test methods turn those getters into yes/no answers. Target and AIS events from
 * the collectors are raised again here, so callers need to subscribe to only one Connection. The
 * position source also depends on the UseInternalGPS flag of the shared NMEAThreadHandler
 * instance.
 */
using System;
using System.IO.Ports;
using System.Drawing;
using System.Device.Location;

namespace OBLEVIO.NMEA0183
{
    public class Connection
    {

        #region Properties
        /// <summary>
        /// Created in the constructor with this Connection. It subscribes to the TLL and TTM
        /// collectors and holds the table of targets.
        /// </summary>
        public readonly TargetInformations targetInformations;

        #endregion

        #region events

        /// <summary>
        /// Both AIS events pass on the sender and arguments unchanged: AIVDM data arrives as
        /// ForeignAisDataReceived and AIVDO data as OwnAisDataReceived.
        /// </summary>
        public event AIS.AisListenerHandler ForeignAisDataReceived;
        public event AIS.AisListenerHandler OwnAisDataReceived;

        #endregion
        #region Atributes

        /// <summary>
        /// Field initializers run before the constructor body, so every collector, TLL and TTM
        /// included, already exists when TargetInformations subscribes to them.
        /// </summary>
        public readonly C_RMC RMC = new C_RMC();
        public readonly C_GLL GLL = new C_GLL();
        public readonly C_GGA GGA = new C_GGA();
        public readonly C_VLW VLW = new C_VLW();
        public readonly C_MTW MTW = new C_MTW();
        public readonly C_ZDA ZDA = new C_ZDA();
        public readonly C_VTG VTG = new C_VTG();
        public readonly C_VHW VHW = new C_VHW();
        public readonly C_MWV MWV = new C_MWV();
        public readonly C_VWR VWR = new C_VWR();
        public readonly C_MTA MTA = new C_MTA();
        public readonly C_MMB MMB = new C_MMB();
        public readonly C_DBK DBK = new C_DBK();
        public readonly C_DBS DBS = new C_DBS();
        public readonly C_DBT DBT = new C_DBT();
        public readonly C_DPT DPT = new C_DPT();
        public readonly C_MDA MDA = new C_MDA();
        public readonly C_XDR XDR = new C_XDR();
        public readonly C_TLL TLL = new C_TLL();
        public readonly C_TTM TTM = new C_TTM();
        public readonly SOLROTOR.C_PINCON PINCON = new SOLROTOR.C_PINCON();
        public readonly C_TCLOC TCLOC = new C_TCLOC();

        public readonly AIS.C_AIVDM AIVDM = new AIS.C_AIVDM();
        public readonly AIS.C_AIVDO AIVDO = new AIS.C_AIVDO();
        #endregion

        #region constructors
        public Connection()
        {
            // TargetInformations hooks TLL and TTM here, and its two events are then relayed
            // through the handlers below.
            targetInformations = new TargetInformations(this);
            targetInformations.TargetUpdated += Handle_TargetUpdated;
            targetInformations.TargetAdded += Handle_TargetAdded;

            AIVDM.DataReceived += AIVDM_DataReceived;
            AIVDO.DataReceived += AIVDO_DataReceived;
        }

        void AIVDM_DataReceived(object o, AIS.AisListenerEventArgs e)
        {
            if (this.ForeignAisDataReceived != null)
            {
                this.ForeignAisDataReceived(o, e);
            }
        }
        void AIVDO_DataReceived(object o, AIS.AisListenerEventArgs e)
        {
            if (this.OwnAisDataReceived != null)
            {
                this.OwnAisDataReceived(o, e);
            }
        }
        /// <summary>
        /// informs the listeners to update
        /// </summary>
        /// <param name="o"></param>
        /// <param name="e"></param>
        private void Handle_TargetAdded(Object o, TargetEventArgs e)
        {
            OnTargetAdded(e);
        }

        public event TargetEventHandler TargetAdded;
        public void OnTargetAdded(TargetEventArgs e)
        {
            if (TargetAdded != null)
            {
                // The sender becomes this Connection, not the TargetInformations instance that
                // raised the original event.
                TargetAdded(this, e);
            }
        }
        public event TargetEventHandler TargetUpdated;
        public void OnTargetUpdated(TargetEventArgs e)
        {
            if (TargetUpdated != null)
            {
                TargetUpdated(this, e);
            }
        }
        /// <summary>
        /// informs the listeners to update
        /// </summary>
        /// <param name="o"></param>
        /// <param name="e"></param>
        private void Handle_TargetUpdated(Object o, TargetEventArgs e)
        {
            OnTargetUpdated(e);
        }
        #endregion

        #region getter
        public PointF? getPosition()
        {
            PointF? result = null;
            TPosition? tmp = null;

            // The flag is read from the shared handler on every call, so toggling it switches the
            // source for the next query. With the internal GPS on, a missing TCLOC fix gives null
            // even when RMC, GLL or GGA have a position.
            if (NMEAThreadHandler.getInstance().UseInternalGPS)
            {
                tmp = TCLOC.getPosition();
            }
            else
            {
                // Without the internal GPS, RMC is preferred, then GLL, then GGA. Each one is
                // asked only when the one before it returned nothing.
                tmp = RMC.getPosition();
                if (!tmp.HasValue)
                {
                    tmp = GLL.getPosition();
                }
                if (!tmp.HasValue)
                {
                    tmp = GGA.getPosition();
                }
            }
            if (tmp.HasValue)
            {
                // X holds the latitude and Y holds the longitude, so callers must read them in
                // that order.
                result = new PointF(tmp.Value.getLatitude(), tmp.Value.getLongitude());
            }
            return result;
        }

        public Boolean getUTCTime(ref DateTime result)
        {
            // Only RMC supplies the time. The result is written through the ref parameter, and the
            // flag comes straight from RMC.
            Boolean ergebnis = RMC.getUTCTime(ref result);
            return ergebnis;
        }

        public double? getGroundSpeed()
        {
            return RMC.getGroundSpeed();
        }

        public double? getWaterSpeed()
        {
            return VHW.getWaterSpeed();
        }

        public int? getGroundCourse()
        {
            // RMC wins, and VTG is asked only when RMC has no course.
            return RMC.getGroundCourse() ?? VTG.getGroundCourse();
        }

        public void clearGroundCourse()
        {
            // Both sources are cleared, because clearing only RMC would let getGroundCourse fall
            // back to an older VTG course.
            RMC.ClearGroundCourse();
            VTG.ClearGroundCourse();
        }
        public int? getKursabweichung(int AktCourse, int seconds, ref int KursAlt, ref int KursNeu)
        {
            // The source is chosen in the same order as in getGroundCourse. That source's stored
            // course data goes to C_RMC.GetMaxDrift together with KursAlt and KursNeu by ref. When
            // neither source holds a course, the method returns null and the ref arguments are
            // left as given.
            if (RMC.getGroundCourse().HasValue)
            {
                return C_RMC.GetMaxDrift(RMC.pGroundCourse, AktCourse, seconds, ref KursAlt, ref KursNeu);
            }
            else if (VTG.getGroundCourse().HasValue)
            {
                return C_RMC.GetMaxDrift(VTG._GroundCourse, AktCourse, seconds, ref KursAlt, ref KursNeu);
            }
            else
            {
                return null; // Drift konnte nicht ermittelt werden
            }
        }
        public int? getMagneticCourse()
        {
            return VHW.getMagneticCourse();
        }

        public double? getSumlog()
        {
            return VLW.getLastSumlog();
        }

        public double? getTriplog()
        {
            return VLW.getLastTriplog();
        }

        public double? getLuftdruck()
        {
            // XDR first, then MMB, then MDA, and the first reading that is not null wins.
            return XDR.getLastLuftdruck() ?? MMB.getLastLuftdruck() ?? MDA.getLastLuftdruck();
        }

        public double? getLufttemperatur()
        {
            // Same pattern as the air pressure, with MTA in place of MMB.
            return XDR.getLastLufttemperatur() ?? MTA.getLastLufttemperatur() ?? MDA.getLastLufttemperatur();
        }

        public double? getWassertemperatur()
        {
            return MTW.getLastWaterTemperature();
        }
        public double? getWassertiefe()
        {
            // Depth comes from DBT, or from DPT when DBT has none.
            return DBT.getLastDepthTransducer() ?? DPT.getLastDepthTransducer();
        }
        public TWind? getWindRelativ()
        {
            return MWV.getWindRelativ();
        }
        public TWind? getWindTrue()
        {
            return MWV.getWindTrue();
        }
        public Boolean? getSOLROTORConnectionState()
        {
            return PINCON.getConnectionState();
        }
        public Boolean? getMPAAISState()
        {
            return null;
        }
        public Boolean? getMPAGPSState()
        {
            return null;
        }
        #endregion

        #region increment information and handler
        /// <summary>
        /// is information about position available
        /// </summary>
        /// <returns></returns>
        public Boolean testPosition()
        {
            // Uses the same source choice as getPosition, so the result also depends on
            // UseInternalGPS.
            return getPosition().HasValue;
        }
        /// <summary>
        /// is information about actual time available
        /// </summary>
        /// <param name="dt"></param>
        /// <returns></returns>
        public Boolean testUTC(ref DateTime dt)
        {
            // Unlike the other tests, this one passes dt on by ref, so the caller gets the time
            // from the same call.
            return getUTCTime(ref dt);
        }
        /// <summary>
        /// is information about the speed over ground available
        /// </summary>
        /// <returns></returns>
        public Boolean testGroundSpeed()
        {
            return getGroundSpeed().HasValue;
        }
        /// <summary>
        /// is information about the speed in water available
        /// </summary>
        /// <returns></returns>
        public Boolean testWaterSpeed()
        {
            return getWaterSpeed().HasValue;
        }
        /// <summary>
        /// is information about the course over ground available
        /// </summary>
        /// <returns></returns>
        public Boolean testGroundCourse()
        {
            return getGroundCourse().HasValue;
        }
        /// <summary>
        /// is information about the water temperature available
        /// </summary>
        public Boolean testWaterTemp()
        {
            return getWassertemperatur().HasValue;
        }
        /// <summary>
        /// is information about the wind available
        /// </summary>
        /// <returns></returns>
        public Boolean testWind()
        {
            // Only the relative wind is checked, not the true wind.
            return getWindRelativ().HasValue;
        }
        /// <summary>
        /// is information about temperature outside available
        /// </summary>
        /// <returns></returns>
        public Boolean testLuftTemp()
        {
            return getLufttemperatur().HasValue;
        }
        /// <summary>
        /// is information about the air presure available
        /// </summary>
        /// <returns></returns>
        public Boolean testLuftdruck()
        {
            return getLuftdruck().HasValue;
        }
        /// <summary>
        /// is information about the actual hight under the vessel avaivlable
        /// </summary>
        /// <returns></returns>
        public Boolean testWassertiefe()
        {
            return getWassertiefe().HasValue;
        }
        /// <summary>
        /// is any information available
        /// </summary>
        /// <returns></returns>
        public Boolean anyDataAreAvailable()
        {
            // The non-short-circuit | evaluates every test even after one has returned true. Time
            // is not part of this check.
            return testGroundCourse() | testPosition() | testWaterSpeed() | testGroundSpeed() | testLuftdruck() | testLuftTemp() |
                testWind() | testWaterTemp() | testWassertiefe();
        }
        #endregion

    } //end of class Connection
} //end of root namespace OBLEVIO.NMEA0183
