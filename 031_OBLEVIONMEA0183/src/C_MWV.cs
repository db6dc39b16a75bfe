/*
 * Accumulates wind angle and speed from TMWV records in four separate time-stamped lists, keeping
 * true and relative wind apart. One TMWV fills only the true pair or only the relative pair, so
 * add stores whichever values are present and skips the nulls. Readers take either the newest
 * value within the timeout or, for the true lists, the last Count entries still inside it.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
	public class C_MWV : TrackInfoBase
	{
		private List<TTimeValue<int>> _WindCourseTrue = new List<TTimeValue<int>>();
		private List<TTimeValue<int>> _WindCourseRelativ = new List<TTimeValue<int>>();
		private List<TTimeValue<double>> _WindSpeedTrue = new List<TTimeValue<double>>();
		private List<TTimeValue<double>> _WindSpeedRelativ = new List<TTimeValue<double>>();


		public void add(TMWV MWV)
		{
			if (MWV != null)
			{
				addWindCourseTrue(MWV.WindCourseTrue);
				addWindCourseRelativ(MWV.WindCourseRelativ);
				addWindSpeedTrue(MWV.WindSpeedTrue);
				addWindSpeedRelativ(MWV.WindSpeedRelativ);
			}
		}

		private void addWindCourseTrue(int? value)
		{
			if (value.HasValue)
			{
				_WindCourseTrue.Add(new TTimeValue<int>(value.Value));
			}
		}

		/// <summary>
		/// Returns up to Count of the most recent true wind angles younger than the timeout, oldest
		/// first; a Count of zero or less gives an empty list.
		/// </summary>
		public List<TTimeValue<int>> getWindCourseTrue(int Count)
		{
			return getValues<int>(_WindCourseTrue, Count);
		}

		private void addWindCourseRelativ(int? value)
		{
			if (value.HasValue)
			{
				_WindCourseRelativ.Add(new TTimeValue<int>(value.Value));
			}
		}

		public int? getWindCourseRelativ()
		{
			return getNewestValue<int>(_WindCourseRelativ);
		}

		private void addWindSpeedTrue(double? value)
		{
			if (value.HasValue)
			{
				_WindSpeedTrue.Add(new TTimeValue<double>(value.Value));
			}
		}

		public List<TTimeValue<double>> getWindSpeedTrue(int Count)
		{
			return getValues<double>(_WindSpeedTrue, Count);
		}

		private void addWindSpeedRelativ(double? value)
		{
			if (value.HasValue)
			{
				_WindSpeedRelativ.Add(new TTimeValue<double>(value.Value));
			}
		}

		public double? getWindSpeedRelativ()
		{
			return getNewestValue<double>(_WindSpeedRelativ);
		}

		/// <summary>
		/// Pairs the newest relative speed with the newest relative angle. These may come from
		/// different sentences, and if either is missing or stale the result is null.
		/// </summary>
		public TWind? getWindRelativ()
		{
			TWind? result;
			result = null;
			double? wsp;
			int? wdr;
			wsp = getNewestValue<double>(_WindSpeedRelativ);
			wdr = getNewestValue<int>(_WindCourseRelativ);
			if (wsp.HasValue && wdr.HasValue)
			{
				result = new TWind(wsp.Value, wdr.Value);
			}
			return result;
		}

		public TWind? getWindTrue()
		{
			TWind? result;
			result = null;
			double? wsp;
			int? wdr;
			wsp = getNewestValue<double>(_WindSpeedTrue);
			wdr = getNewestValue<int>(_WindCourseTrue);
			if (wsp.HasValue && wdr.HasValue)
			{
				result = new TWind(wsp.Value, wdr.Value);
			}
			return result;
		}

		public override void clearData()
		{
			_WindCourseTrue.Clear();
			_WindCourseRelativ.Clear();
			_WindSpeedTrue.Clear();
			_WindSpeedRelativ.Clear();
		}
	}
}
