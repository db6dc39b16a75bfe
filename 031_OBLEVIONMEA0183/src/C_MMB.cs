/*
 * Keeps a time-stamped history of air pressure from TMMB records, which the parser has already
 * converted to hPa when it knows the unit. getLastLuftdruck returns the newest reading within the
 * timeout.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
	public class C_MMB : TrackInfoBase
	{
		private List<TTimeValue<double>> _Luftdruck = new List<TTimeValue<double>>();


		public void add(TMMB MMB)
		{
			if (MMB != null)
			{
				addLuftdruck(MMB.Luftdruck);
			}
		}

		private void addLuftdruck(double? value)
		{
			if (value.HasValue)
			{
				_Luftdruck.Add(new TTimeValue<double>(value.Value));
			}
		}

		public double? getLastLuftdruck()
		{
			return getNewestValue<double>(_Luftdruck);
		}

		public override void clearData()
		{
			_Luftdruck.Clear();
		}
	}
}
