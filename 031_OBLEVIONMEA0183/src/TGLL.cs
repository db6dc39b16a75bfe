/**********************************
 * $GPGLL
 **********************************/
using System;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// Geographic position, latitude and longitude, with the UTC time of the fix.
	/// </summary>
	public class TGLL : AbstractNMEAData {
		public TGLL(string data) : base(data) { }

		public TPosition Position;
		public DateTime? UTCTime;
		public string Status = string.Empty;

		/// <summary>
		/// Status "V" marks the fix as void; a sentence without status field counts as valid.
		/// </summary>
		public bool isValid() {
			return Position.isAvailable() && !Status.Equals("V");
		}

		protected override void parse()
		{
			// $--GLL,llll.ll,a,yyyyy.yy,a,hhmmss.ss,A*hh
			string[] sa = cutCRC().Split(',');
			double? lat, lng;
			lat = parseLatitude(getParam(sa, 1), getParam(sa, 2));
			lng = parseLongitude(getParam(sa, 3), getParam(sa, 4));
			if (lat.HasValue && lng.HasValue) {
				Position = new TPosition(lat.Value, lng.Value);
			}
			string timestr = getParam(sa, 5);
			int h, m, s;
			if (parseTimeString(timestr, out h, out m, out s)) {
				DateTime now = DateTime.UtcNow;
				// Like GGA, the sentence holds only a time of day, so today's UTC date is attached.
				UTCTime = new DateTime(now.Year, now.Month, now.Day, h, m, s);
			}
			Status = getParam(sa, 6).ToUpper();
		}
	}
}
