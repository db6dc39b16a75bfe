/*
 * Parses a GGA sentence into a position and a UTC time; isValid reports whether the position is
 * available.
 */
using System;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// 全球定位系统固定数据
	/// </summary>
	public class TGGA : AbstractNMEAData {
		public TGGA(string data) : base(data) { }

		public TPosition Position;
		public DateTime? UTCTime;//utc时间，必须加上年月日

		public bool isValid() {
			return Position.isAvailable();
		}
		
		protected override void parse()
		{
			string[] sa = cutCRC().Split(',');//去校验，分割字段
			//纬度
			double? lat, lng;
			string latstr = getParam(sa, 2);
			lat = parseLatitude(latstr, getParam(sa, 3));
			//经度
			latstr = getParam(sa, 4);
			lng = parseLongitude(latstr, getParam(sa, 5));
			// If either coordinate fails to parse, Position keeps its default value.
			if (lat.HasValue && lng.HasValue) {
				Position = new TPosition(lat.Value, lng.Value);
			}
			//UTC时间
			string timestr = getParam(sa, 1);//hhmmss.ss
			int h, m, s;
			if (parseTimeString(timestr, out h, out m, out s)) {
				DateTime now = DateTime.UtcNow;
				// The sentence carries only the time of day, so the date is taken from the host's
				// current UTC date.
				UTCTime = new DateTime(now.Year, now.Month, now.Day, h, m, s);
			}
		}
	}
}
