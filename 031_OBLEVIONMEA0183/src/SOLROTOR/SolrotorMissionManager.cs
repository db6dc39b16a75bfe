/*
 * Maintains one mission per MMSI and announces when a mission first becomes complete and each time
 * it changes after that. PINMID sentences create or update missions through addMissionData, and
 * AIS messages supply positions through addAisData. Both paths end in raiseEvent, which checks
 * isValid and picks OnMissionAdded or OnMissionUpdated. Progress messages and rejection reasons go
 * out through OnInfo. Every access to the missions dictionary happens under lockMission.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public class SolrotorMissionManager
    {
        /// <summary>
        /// The private constructor leaves getInstance, backed by the nested Boss class, as the only
        /// way to get a manager from outside the class.
        /// </summary>
        private SolrotorMissionManager(){}

        public static SolrotorMissionManager getInstance()
        {
            return Boss.Instance;
        }

        public event MissionAddedEventHandler OnMissionAdded;
        public event MissionUpdatedEventHandler OnMissionUpdated;
        public event StringEventHandler OnInfo;
        /// <summary>
        /// OnInfo is raised with a null sender, unlike the mission events, which pass the manager.
        /// </summary>
        private void addInfo(string info)
        {
            if (this.OnInfo != null)
            {
                this.OnInfo(null, new StringEventArgs(info));
            }
        }
        private Dictionary<uint, SolrotorMission> missions = new Dictionary<uint, SolrotorMission>();
        private Object lockMission = new Object();

        /// <summary>
        /// Changes the dictionary under lockMission.
        /// </summary>
        public void removeMission(uint mmsi)
        {
            lock (this.lockMission)
            {
                if (this.missions.ContainsKey(mmsi))
                {
                    this.missions.Remove(mmsi);
                }
            }
        }

        /// <summary>
        /// A PINMID for an unknown MMSI creates the mission first. It has no position yet, so its
        /// first raiseEvent reports invalid position until AIS data arrives for that MMSI.
        /// </summary>
        public void addMissionData(TPINMID data)
        {
            if ((data != null) && (data.MMSI.HasValue))
            {
                uint mmsi = data.MMSI.Value;
                addInfo("processing " + data.getRawdata());
                
                // Only the check, insert and read are locked; the update below runs outside the
                // lock.
                SolrotorMission mission;
                lock (this.lockMission)
                {
                    if (!this.missions.ContainsKey(mmsi))
                    {
                        this.missions.Add(mmsi, new SolrotorMission(mmsi));
                    }
                    mission = this.missions[mmsi];
                }
                // An event is raised only when the mission accepted the sentence, so an identical
                // repeated PINMID produces no event.
                if (mission.addMissionData(data))
                {
                    this.raiseEvent(mission, data.getRawdata(), eNMEADataType.PINMID);
                }
            }
            else
            {
                addInfo("data is null or MMSI has no value");
            }
        }

        /// <summary>
        /// Worked path: a PINMID creates the mission and logs invalid position. The first AIS
        /// position then makes isValid return 0 while isNewMission is still true, so OnMissionAdded
        /// fires and the flag is cleared. Every later accepted PINMID or AIS message for that MMSI
        /// fires OnMissionUpdated.
        /// </summary>
        private void raiseEvent(SolrotorMission mission, string rawdata,eNMEADataType datatype)
        {
            int res = mission.isValid();
            if (res == 0)//Valid
            {
                if (mission.isNewMission)
                {
                    mission.isNewMission = false;
                    if (this.OnMissionAdded != null)
                    {
                        this.OnMissionAdded(this, new MissionEventArgs(mission, rawdata, datatype));
                    }
                    addInfo("mission pending");
                }
                else
                {
                    if (this.OnMissionUpdated != null)
                    {
                        this.OnMissionUpdated(this, new MissionEventArgs(mission, rawdata, datatype));
                    }
                    addInfo("mission updated");
                }
            }
	        else
	        {
                // Any code other than -1, -2 or -3 keeps its number as the reason text.
                string reason = res.ToString();
                switch (res)
                {
                    case -1:
                        reason = "invalid MMSI";
                        break;
                    case -2:
                        reason = "invalid MarkID";
                        break;
                    case -3:
                        reason = "invalid position";
                        break;
                }
                addInfo(string.Format("mission is invalid ({0})", reason));
	        }
        }

        public void addAisData(AIS.AbstractAISData data)
        {
            if (data != null)
            {
                double? Latitude;
                double? Longitude;
                Latitude = null;
                Longitude = null;

                // MessageType selects the concrete AIS class that getAisMessage() is cast to. Only
                // types 1, 2, 3, 4, 9, 18, 19 and 21 yield coordinates; every other type leaves
                // both of them null.
                AIS.AbstractAISData ais = data.getAisMessage();
                switch (data.MessageType)
                {
                    case 1:
                        Latitude = ((AIS.AisMessageType1)ais).Latitude;
                        Longitude = ((AIS.AisMessageType1)ais).Longitude;
                        break;
                    case 2:
                        Latitude = ((AIS.AisMessageType2)ais).Latitude;
                        Longitude = ((AIS.AisMessageType2)ais).Longitude;
                        break;
                    case 3:
                        Latitude = ((AIS.AisMessageType3)ais).Latitude;
                        Longitude = ((AIS.AisMessageType3)ais).Longitude;
                        break;
                    case 4:
                        Latitude = ((AIS.AisMessageType4)ais).Latitude;
                        Longitude = ((AIS.AisMessageType4)ais).Longitude;
                        break;
                    case 9:
                        Latitude = ((AIS.AisMessageType9)ais).Latitude;
                        Longitude = ((AIS.AisMessageType9)ais).Longitude;
                        break;
                    case 18:
                        Latitude = ((AIS.AisMessageType18)ais).Latitude;
                        Longitude = ((AIS.AisMessageType18)ais).Longitude;
                        break;
                    case 19:
                        Latitude = ((AIS.AisMessageType19)ais).Latitude;
                        Longitude = ((AIS.AisMessageType19)ais).Longitude;
                        break;
                    case 21:
                        Latitude = ((AIS.AisMessageType21)ais).Latitude;
                        Longitude = ((AIS.AisMessageType21)ais).Longitude;
                        break;
                    case 5:
                    case 6:
                    case 7:
                    case 8:
                    case 20:
                    case 22:
                    case 23:
                    case 24:
                    default:
                        break;
                }
                // The mission is selected by the MMSI of data itself, not by the cast message.
                uint mmsi = data.MMSI;
                // Read under lockMission.
                SolrotorMission mission;
                bool found;
                lock (this.lockMission)
                {
                    found = this.missions.TryGetValue(mmsi, out mission);
                }
                // AIS data for an MMSI that has no mission is dropped without an info message.
                if (found)
                {
                    addInfo(string.Format("AIS data for mission {0}: {1}", mmsi, data.getRawdata()));

                    // The setPosition result is ignored. The message is stored and raiseEvent runs
                    // even when the position is unchanged or missing, so a valid mission reports
                    // an update for every matching AIS message.
                    mission.setPosition(Latitude, Longitude);
                    mission.addAisData(data);
                    this.raiseEvent(mission, data.getRawdata(), eNMEADataType.VDM);
                }
            }
            else
            {
                addInfo("data is null");
            }
        }

        /// <summary>
        /// The single instance lives in a static field initializer, so the runtime's type
        /// initialization creates it once.
        /// </summary>
        private static class Boss
        {
            internal static SolrotorMissionManager Instance = new SolrotorMissionManager();
        }
    }
}
