/*
 * Keeps the latest known state of one vessel, keyed by MMSI, together with a track of its
 * positions at most one per minute. merge decodes a header-parsed message by type and passes it to
 * a type-specific routine, which copies each field that differs and reports whether any did. For
 * position reports it also stores a route point. The decoder reads the body from the source
 * message's bit cursor, which stands at bit 38 right after parsing, so merging the same source
 * again would read on from where the first merge stopped.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183.AIS
{
    public class AisRoutePoint
    {

        private double _lat;
        private double _lon;
        private DateTime received;

        public AisRoutePoint(DateTime received, double lat, double lon)
        {
            this.received = received;
            _lat = lat;
            _lon = lon;
        }

        /// <summary>
        /// Stored values are arc minutes, so dividing by 60 gives degrees: 3240 minutes give 54.
        /// </summary>
        public double getLatitudeInGrad()
        {
            return _lat / 60;
        }
        public double getLongitudeInGrad()
        {
            return _lon / 60;
        }

        public DateTime getReceived()
        {
            return received;
        }

    }
    public class AisBasicEntry
    {

        private uint _mmsi;
        private string _vessel;
        private string _callsign;
        private double _lat;
        private double _lon;
        private uint _course;
        private double _speed;
        /// <summary>
        /// Starts as Not_defined, so the first position report carrying any other status counts as
        /// a change.
        /// </summary>
        private eNavigationStatus _navStatus = eNavigationStatus.Not_defined;
        private string _destination;
        private eShiptype _shiptype;
        private DateTime _lastUpdate;
        /// <summary>
        /// Keyed by the receive time cut to the minute; the sorted dictionary makes getRoutePoints
        /// return points oldest first.
        /// </summary>
        private SortedDictionary<DateTime, AisRoutePoint> _routePoints = new SortedDictionary<DateTime, AisRoutePoint>();

        public AisBasicEntry(uint mmsi)
        {
            _mmsi = mmsi;
        }

        /// <summary>
        /// Copies course, position, speed and status when they differ. Doubles are compared with
        /// Equals, under which NaN equals NaN, so a repeated NaN position is not a change. The
        /// UtcNow stamp set here is overwritten with the receive time in merge whenever this
        /// returns true.
        /// </summary>
        private bool mergeMessageType1(AisMessageType1 msg)
        {
            if (msg.MMSI.Equals(MMSI))
            {
                bool isnew = false;

                if (!msg.Course.Equals(Course))
                {
                    this._course = msg.Course;
                    isnew = true;
                }
                if (!msg.Latitude.Equals(Latitude))
                {
                    this._lat = msg.Latitude;
                    isnew = true;
                }
                if (!msg.Longitude.Equals(Longitude))
                {
                    this._lon = msg.Longitude;
                    isnew = true;
                }
                if (!msg.Speed.Equals(Speed))
                {
                    this._speed = msg.Speed;
                    isnew = true;
                }
                if (!msg.Status.Equals(this.NavigationStatus))
                {
                    this._navStatus = msg.Status;
                    isnew = true;
                }
                if (isnew)
                    _lastUpdate = System.DateTime.UtcNow;
                return isnew;
            }
            else
                return false;
        }

        /// <summary>
        /// Does not set _lastUpdate itself, because merge stamps it. The first call always counts
        /// as a change, since the stored strings start as null and a decoded string never equals
        /// null.
        /// </summary>
        private bool mergeMessageType5(AisMessageType5 msg)
        {
            if (msg.MMSI.Equals(MMSI))
            {
                bool isnew = false;

                if (!msg.CallSign.Equals(CallSign))
                {
                   this._callsign = msg.CallSign;
                    isnew = true;
                }
                if (!msg.Destination.Equals(Destination))
                {
                    this._destination = msg.Destination;
                    isnew = true;
                }
                if (!msg.VesselName.Equals(Vessel))
                {
                   this._vessel = msg.VesselName;
                    isnew = true;
                }
                if (!msg.Shiptype.Equals(this.Shiptype))
                {
                    this._shiptype = msg.Shiptype;
                    isnew = true;
                }

                return isnew;
            }
            else
                return false;

        }

        /// <summary>
        /// Same as the Class A merge but without status, so a Class B report leaves the stored
        /// navigation status unchanged.
        /// </summary>
        private bool mergeMessageType18(AisMessageType18 msg)
        {
            if (msg.MMSI.Equals(MMSI))
            {
                bool isnew = false;

                if (!msg.Course.Equals(Course))
                {
                    this._course = msg.Course;
                    isnew = true;
                }
                if (!msg.Latitude.Equals(Latitude))
                {
                    this._lat = msg.Latitude;
                    isnew = true;
                }
                if (!msg.Longitude.Equals(Longitude))
                {
                    this._lon = msg.Longitude;
                    isnew = true;
                }
                if (!msg.Speed.Equals(Speed))
                {
                    this._speed = msg.Speed;
                    isnew = true;
                }
                return isnew;
            }
            else
                return false;
        }
        /// <summary>
        /// True only when two or more points are stored.
        /// </summary>
        public bool hasRoutePoints()
        {
            return this._routePoints.Count >= 2;
        }
        /// <summary>
        /// Example: receipts at 12:34:10 and 12:34:50 share the key 12:34:00, so only the first is
        /// kept, although it keeps its full time. Positions containing NaN are skipped.
        /// </summary>
        void addRoutePoint(DateTime received, double lat, double lon)
        {
            DateTime key = new DateTime(received.Year, received.Month, received.Day, received.Hour, received.Minute, 0);
            if (!double.IsNaN(lat) && !double.IsNaN(lon) && !this._routePoints.ContainsKey(key))
            {
                this._routePoints.Add(key, new AisRoutePoint(received, lat, lon));
            }
            return;
        }
        /// <summary>
        /// Returns a new list in ascending key order; changing the list does not change the entry.
        /// </summary>
        public List<AisRoutePoint> getRoutePoints()
        {
            List<AisRoutePoint> results = new List<AisRoutePoint>();
            foreach (var k in this._routePoints)
            {
                results.Add(k.Value);
            }
            return results;
        }

        /// <summary>
        /// The extended Class B report carries both position and static data, so it also updates
        /// the name and the ship type.
        /// </summary>
        private bool mergeMessageType19(AisMessageType19 msg)
        {
            if (msg.MMSI.Equals(MMSI))
            {
                bool isnew = false;


                if (!msg.Course.Equals(Course))
                {
                    this._course = msg.Course;
                    isnew = true;
                }
                if (!msg.Latitude.Equals(Latitude))
                {
                    this._lat = msg.Latitude;
                    isnew = true;
                }
                if (!msg.Longitude.Equals(Longitude))
                {
                    this._lon = msg.Longitude;
                    isnew = true;
                }
                if (!msg.Speed.Equals(Speed))
                {
                    this._speed = msg.Speed;
                    isnew = true;
                }
                if (!msg.Shiptype.Equals(this.Shiptype))
                {
                    this._shiptype = msg.Shiptype;
                    isnew = true;
                }
                if (!msg.VesselName.Equals(Vessel))
                {
                    this._vessel = msg.VesselName;
                    isnew = true;
                }

                return isnew;
            }
            else
                return false;
        }
        /// <summary>
        /// A part 0 message sets only the vessel name, and a part 1 message sets only the call sign
        /// and ship type. The null and PartNumber checks skip fields the other part leaves unset,
        /// so a part 0 report never clears a stored call sign.
        /// </summary>
        private bool mergeMessageType24(AisMessageType24 msg)
        {
            if (msg.MMSI.Equals(MMSI))
            {
                bool isnew = false;

                if (msg.CallSign != null && !msg.CallSign.Equals(CallSign))
                {
                    this._callsign = msg.CallSign;
                    isnew = true;
                }
                if (msg.PartNumber != 0 && !msg.Shiptype.Equals(this.Shiptype))
                {
                    this._shiptype = msg.Shiptype;
                    isnew = true;
                }
                if (msg.VesselName != null && !msg.VesselName.Equals(Vessel))
                {
                    this._vessel = msg.VesselName;
                    isnew = true;
                }

                return isnew;
            }
            else
                return false;

        }

        /// <summary>
        /// A message for another MMSI returns false and changes nothing. A route point is added for
        /// every position report, whether or not anything changed. Types 4, 9, 21 and any others
        /// fall to default and return false. When something changed, the receive time becomes
        /// LastUpdate.
        /// </summary>
        public bool merge(AbstractAISData uni, DateTime received)
        {
            bool result = false;
            if (uni.MMSI.Equals(this.MMSI))
                switch (uni.MessageType)
                {
                   #region MsgID 1-3: Position Report Class A
                    case 1:
                    case 2:
                    case 3:
                        // Types 2 and 3 share the type 1 layout, so one decoder serves all three.
                        AisMessageType1 msg1 = new AisMessageType1(uni);
                        result = mergeMessageType1(msg1);
                        this.addRoutePoint(received, msg1.Latitude, msg1.Longitude);
                        break;
                    #endregion

                    #region MsgID 5: Static and Voyage Related Data
                    case 5:
                        result = mergeMessageType5(new AisMessageType5(uni));
                        break;
                    #endregion

                    #region MsgID 18: Class B CS Position Report
                    case 18:
                        AisMessageType18 msg18 = new AisMessageType18(uni);
                        result = mergeMessageType18(msg18);
                        this.addRoutePoint(received, msg18.Latitude, msg18.Longitude);
                        break;
                    #endregion

                    #region MsgID 19: Extended Class B CS Position Report
                    case 19:
                        AisMessageType19 msg19 = new AisMessageType19(uni);
                        result = mergeMessageType19(msg19);
                        this.addRoutePoint(received, msg19.Latitude, msg19.Longitude);
                        break;
                    #endregion

                    #region MsgID 24: Static Data Report
                    case 24:
                        result = mergeMessageType24(new AisMessageType24(uni));
                        break;
                    #endregion

                    default:
                        break;
                }
            if (result)
                _lastUpdate = received;
            return result;
        }
        #region Public properties

        public uint MMSI { get { return _mmsi; } }
        public string Vessel { get { return _vessel; } }
        public string CallSign { get { return _callsign; } }
        public double Latitude { get { return _lat; } }
        public double Longitude { get { return _lon; } }
        public uint Course { get { return _course; } }
        public double Speed { get { return _speed; } }
        public eNavigationStatus NavigationStatus { get { return _navStatus; } }
        public string Destination { get { return _destination; } }
        public eShiptype Shiptype { get { return _shiptype; } }
        public DateTime LastUpdate { get { return _lastUpdate; } }
        #endregion
    }
}
