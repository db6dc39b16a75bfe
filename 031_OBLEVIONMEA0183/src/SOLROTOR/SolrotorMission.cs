/*
 * Accumulates one mission keyed by an MMSI: a mark ID and comment from PINMID sentences, a
 * position from AIS data, and the timestamped raw text of every accepted sentence. The mission
 * manager feeds it through addMissionData, setPosition and addAisData, then calls isValid and
 * clears isNewMission once it reports the mission as added.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183.SOLROTOR
{
    public class SolrotorMission
    {
        private uint MMSI;
        private string MarkID;
        private string Comment = string.Empty;
        /// <summary>
        /// Starts true; the manager sets it false when raising the added event, so later valid
        /// changes are reported as updates.
        /// </summary>
        public bool isNewMission = true;
        private TPosition? position;
        private List<TTimeValue<string>> rawdata = new List<TTimeValue<string>>();//save all received sentences
        private string lastPINMID = string.Empty;

        public SolrotorMission(uint mmsi)
        {
            this.MMSI = mmsi;
        }

        /// <summary>
        /// adds a PINMID sentence and sets MarkID and comment of the mission
        /// </summary>
        public bool addMissionData(TPINMID data)
        {
            // A sentence whose raw text matches the last accepted one changes nothing and returns
            // false, so the manager raises no event for repeats.
            if (this.lastPINMID.Equals(data.getRawdata()))
            {
                return false;
            }
            this.lastPINMID = data.getRawdata();
            this.MarkID = data.MarkID;
            this.Comment = data.Comment;
            this.rawdata.Add(new TTimeValue<string>(data.getRawdata()));
            return true;
        }

        public void addAisData(AIS.AbstractAISData data)
        {
            this.rawdata.Add(new TTimeValue<string>(data.getRawdata()));
        }

        /// <summary>
        /// tests mission data
        /// </summary>
        /// <returns>0=OK, -1 = invalid MMSI, -2 = invalid MarkID, -3 = invalid position</returns>
        public int isValid()
        {
            // The checks run in this order and the first failure wins: a mission with MMSI 0 and
            // no mark ID reports -1, not -2.
            if (this.MMSI == 0)
            {
                return -1;
            }
            if (string.IsNullOrEmpty(this.MarkID))
            {
                return -2;
            }
            if (!this.position.HasValue)
            {
                return -3;
            }
            return 0;
        }

        public uint getMMSI()
        {
            return this.MMSI;
        }
        public string getMarkID()
        {
            return this.MarkID;
        }

        public TPosition? getPosition()
        {
            return this.position;
        }

        /// <summary>
        /// Returns true only when both coordinates are given and differ from the stored pair by
        /// exact double equality. A missing coordinate or an identical position keeps the old value
        /// and returns false.
        /// </summary>
        public bool setPosition(double? lat, double? lon)
        {
            if ((lat.HasValue) && (lon.HasValue))
            {
                TPosition tmp = new TPosition(lat.Value, lon.Value);
                if (this.position.HasValue)
                {
                    if (tmp.getLatitude().Equals(this.position.Value.getLatitude()))
                    {
                        if (tmp.getLongitude().Equals(this.position.Value.getLongitude()))
                        {
                            return false;
                        }
                    }
                }
                this.position = tmp;
                return true;
            }
            return false;
        }
        public string getComment()
        {
            return this.Comment;
        }

        public List<TTimeValue<string>> getRawdata()
        {
            return this.rawdata;
        }
    }
}
