using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// Keeps positions and times from GLL sentences, like C_GGA.
	/// </summary>
	public class C_GLL : TrackInfoBase {
		public void add(TGLL GLL) {
			if (GLL != null) {
				if (GLL.isValid()) {
					DC_TrackInfo info = new DC_TrackInfo();
					info.CreateDZ = DateTime.UtcNow;
					info.Latitude = GLL.Position.getLatitude();
					info.Longitude = GLL.Position.getLongitude();
					// Checked against the last accepted fix of any position sentence.
					if (CheckValidPosition(LastValidTrackInfo, info)) {
						LastValidTrackInfo = info;
						AddPosition(GLL.Position);
					}
				}
				AddUTCTime(GLL.UTCTime);
			}
		}

		private List<TTimeValue<TPosition>> _Position = new List<TTimeValue<TPosition>>();
		private void AddPosition(TPosition Position) {
			_Position.Add(new TTimeValue<TPosition>(Position));
		}
		public TPosition? getPosition() {
			return getNewestValue(_Position);
		}

		private List<TTimeValue<DateTime>> _UTCTime = new List<TTimeValue<DateTime>>();
		private void AddUTCTime(DateTime? dt) {
			if (dt.HasValue) {
				_UTCTime.Add(new TTimeValue<DateTime>(dt.Value));
			}
		}
		/// <summary>
		/// When no time is stored, the result is set to the current system UTC time and false is
		/// returned.
		/// </summary>
		public bool GetUTCTime(ref DateTime result) {
			result = DateTime.UtcNow;
			DateTime? dt = getNewestValue(_UTCTime);
			if (dt.HasValue) {
				result = dt.Value;
				return true;
			}
			return false;
		}

		public override void clearData() {
			_Position.Clear();
			_UTCTime.Clear();
		}
	}
}
