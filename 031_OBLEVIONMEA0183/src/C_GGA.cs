/*
 * Keeps positions and UTC times from parsed GGA sentences. A position is stored only if the
 * sentence has one and CheckValidPosition accepts it against the last accepted track point, which
 * then becomes the new reference. The time is stored whether or not the position was accepted.
 */
using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// 定位数据
	/// </summary>
	public class C_GGA : TrackInfoBase {
		public void add(TGGA GGA) {
			if (GGA != null) {
				if (GGA.isValid()) {
					DC_TrackInfo info = new DC_TrackInfo();
					// The reference point is stamped with the host's clock, not the sentence time.
					info.CreateDZ = DateTime.UtcNow;
					info.Latitude = GGA.Position.getLatitude();
					info.Longitude = GGA.Position.getLongitude();
					if (CheckValidPosition(LastValidTrackInfo, info)) {
						LastValidTrackInfo = info;
						AddPosition(GGA.Position);
					}			
				}
				AddUTCTime(GGA.UTCTime);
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
			if (dt != null && dt.HasValue) {
				_UTCTime.Add(new TTimeValue<DateTime>(dt.Value));
			}
		}
		/// <summary>
		/// Returns false when no time is stored, leaving result set to the current UTC clock rather
		/// than untouched.
		/// </summary>
		public bool GetUTCTime(ref DateTime result) {
			result = DateTime.UtcNow;
			DateTime? dt = getNewestValue(_UTCTime);
			if (dt != null && dt.HasValue) {
				result = dt.Value;
				return true;
			} else {
				return false;
			}
		}
		
		public override void clearData() {
			 _Position.Clear(); 
			 _UTCTime.Clear();
		}
	}
}
/**********************************
 * $GPGGA
 **********************************/
