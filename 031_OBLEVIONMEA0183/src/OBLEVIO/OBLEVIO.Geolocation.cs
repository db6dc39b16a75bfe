/*
 * Turns position fixes from the system location sensor into NMEA-style text sentences.
 * startWatcher starts a GeoCoordinateWatcher, and each position change is stored. Once the watcher
 * reports Ready, a one-second timer raises GeoLocationUpdated with event args that build a TCLOC
 * sentence when they are created, and any other status stops the timer. The static builders write
 * latitude and longitude as degrees and minutes in invariant culture and append a two-digit hex
 * XOR checksum plus CR LF.
 */
using System;
using System.Device.Location;
using System.Globalization;
using System.Text;
using System.Timers;

namespace OBLEVIO
{
	/// <summary>
	/// Position of the computer's own location sensor, published once a second as TCLOC sentence
	/// </summary>
	public class Geolocation
	{
		#region Variables
		private GeoCoordinateWatcher Watcher;
		private GeoCoordinate lastGeocoordinate;
		private Timer tmrRecord;
		private const char CRCD = '*';
		#endregion

		#region events
		public delegate void GeoLocationUpdatedHandler(Object sender, GeoLocationEventargs args);
		public event GeoLocationUpdatedHandler GeoLocationUpdated;

		public class GeoLocationEventargs : EventArgs
		{
			public readonly GeoCoordinate GeoLocation;
			public readonly String TCLOC;

			public GeoLocationEventargs(GeoCoordinate geoLocation)
			{
				this.GeoLocation = geoLocation;
				// The sentence is built once, when the args are created, so every subscriber sees
				// the same text.
				this.TCLOC = Geolocation.createTCLOC(geoLocation);
			}
		}
		#endregion

		#region watcher
		public void startWatcher()
		{
			Watcher = new GeoCoordinateWatcher(GeoPositionAccuracy.High);
			// With a threshold of 1 metre, smaller movements do not raise PositionChanged.
			Watcher.MovementThreshold = 1;
			Watcher.StatusChanged += Watcher_StatusChanged;
			Watcher.PositionChanged += Watcher_PositionChanged;
			Watcher.Start();
		}

		private void Watcher_PositionChanged(Object sender, GeoPositionChangedEventArgs<GeoCoordinate> e)
		{
			lastGeocoordinate = e.Position.Location;
		}

		private void Watcher_StatusChanged(Object sender, GeoPositionStatusChangedEventArgs e)
		{
			if (e.Status == GeoPositionStatus.Ready)
			{
				startTimer();
			}
			else
			{
				stopTimer();
			}
		}
		#endregion

		#region timer
		private void startTimer()
		{
			// Stopping first keeps a repeated Ready status from leaving two timers running.
			stopTimer();
			tmrRecord = new Timer();
			tmrRecord.Interval = 1000;
			tmrRecord.AutoReset = true;
			// System.Timers.Timer raises Elapsed on a thread-pool thread, so GeoLocationUpdated
			// subscribers run off the caller's thread.
			tmrRecord.Elapsed += handle_RecordTimerElapsed;
			tmrRecord.Start();
		}

		private void stopTimer()
		{
			if (tmrRecord != null)
			{
				tmrRecord.Stop();
				tmrRecord.Elapsed -= handle_RecordTimerElapsed;
				tmrRecord.Dispose();
				tmrRecord = null;
			}
		}

		private void handle_RecordTimerElapsed(Object sender, EventArgs e)
		{
			// Nothing is published until at least one position change has arrived.
			if (lastGeocoordinate != null && GeoLocationUpdated != null)
			{
				GeoLocationUpdated(this, new GeoLocationEventargs(Watcher.Position.Location));
			}
		}
		#endregion

		#region sentence creation
		/// <summary>
		/// creates a TCLOC sentence from the given position, speed in knots
		/// </summary>
		/// <param name="geo"></param>
		/// <returns></returns>
		public static String createTCLOC(GeoCoordinate geo)
		{
			if (geo != null && !geo.IsUnknown)
			{
				// Invariant culture keeps '.' as the decimal separator, because a locale comma
				// would split a value into an extra field.
				CultureInfo culture = CultureInfo.InvariantCulture;
				StringBuilder sb = new StringBuilder(50);
				sb.Append("$TCLOC,");
				sb.Append(formatLatitude(geo.Latitude)).Append(",");
				sb.Append(formatLongitude(geo.Longitude)).Append(",");
				// GeoCoordinate gives speed in metres per second, and the factor turns it into
				// knots, so 5 m/s gives 9.7. An unknown (NaN) speed or course leaves its field
				// empty.
				sb.Append(Double.IsNaN(geo.Speed) ? "" : Math.Round(geo.Speed * 1.943844492, 1).ToString(culture)).Append(",");
				sb.Append(Double.IsNaN(geo.Course) ? "" : geo.Course.ToString(culture)).Append(",");
				sb.Append(geo.HorizontalAccuracy.ToString(culture)).Append(CRCD);
				String sentence = sb.ToString();
				return sentence + calculateCRC(sentence) + "\r\n";
			}
			return String.Empty;
		}

		/// <summary>
		/// creates a RMC sentence from the given position, speed in knots
		/// </summary>
		/// <param name="geo"></param>
		/// <returns></returns>
		public static String createRMC(GeoCoordinate geo)
		{
			if (geo != null && !geo.IsUnknown)
			{
				CultureInfo culture = CultureInfo.InvariantCulture;
				StringBuilder sb = new StringBuilder(50);
				sb.Append("$IIRMC,");
				// Time and date are taken from the clock at call time, not from the fix.
				sb.AppendFormat("{0:HHmmss},A,", DateTime.UtcNow);
				sb.Append(formatLatitude(geo.Latitude)).Append(",");
				sb.Append(formatLongitude(geo.Longitude)).Append(",");
				sb.Append(Double.IsNaN(geo.Speed) ? "" : Math.Round(geo.Speed * 1.943844492, 1).ToString(culture)).Append(",");
				sb.Append(Double.IsNaN(geo.Course) ? "" : geo.Course.ToString(culture)).Append(",");
				sb.AppendFormat("{0:ddMMyy},,,E*", DateTime.UtcNow);
				String sentence = sb.ToString();
				return sentence + calculateCRC(sentence) + "\r\n";
			}
			return String.Empty;
		}

		private static String formatLatitude(double lat)
		{
			double abs = Math.Abs(lat);
			int degrees = (int)Math.Floor(abs);
			// Writes degrees, then minutes with four decimals, so -12.5 becomes 1230.0000,S.
			// Longitude uses three degree digits.
			String result = String.Format(CultureInfo.InvariantCulture, "{0:00}{1:00.0000}", degrees, Math.Round((abs - degrees) * 60, 4));
			return lat < 0 ? result + ",S" : result + ",N";
		}

		private static String formatLongitude(double lon)
		{
			double abs = Math.Abs(lon);
			int degrees = (int)Math.Floor(abs);
			String result = String.Format(CultureInfo.InvariantCulture, "{0:000}{1:00.0000}", degrees, Math.Round((abs - degrees) * 60, 4));
			return lon < 0 ? result + ",W" : result + ",E";
		}

		/// <summary>
		/// XOR checksum of all characters between the start character and the '*'
		/// </summary>
		/// <param name="data"></param>
		/// <returns></returns>
		[System.Diagnostics.DebuggerHidden]
		protected static String calculateCRC(String data)
		{
			int crc = 0;
			foreach (char c in data)
			{
				// Start characters are skipped and the loop ends at '*', so the whole sentence,
				// '*' included, can be passed in.
				if (c == '!' || c == '$')
				{
					continue;
				}
				if (c == CRCD)
				{
					break;
				}
				crc ^= c;
			}
			return crc.ToString("X2");
		}
		#endregion
	} // end of class Geolocation
} // end of root namespace OBLEVIO
