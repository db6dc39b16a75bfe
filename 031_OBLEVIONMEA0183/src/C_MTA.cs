/*
 * Keeps a time-stamped history of air temperature from TMTA records, skipping readings that failed
 * to parse. getLastLufttemperatur returns the newest reading only while it is younger than the
 * timeout.
 */
using System.Collections.Generic;


namespace OBLEVIO.NMEA0183
{
	public class C_MTA : TrackInfoBase
	{
		private List<TTimeValue<double>> _Lufttemperatur = new List<TTimeValue<double>>();


		public void add(TMTA MTA)
		{
			if (MTA != null)
			{
				addLufttemperatur(MTA.Lufttemperatur);
			}
		}

		private void addLufttemperatur(double? value)
		{
			if (value.HasValue)
			{
				_Lufttemperatur.Add(new TTimeValue<double>(value.Value));
			}
		}

		public double? getLastLufttemperatur()
		{
			return getNewestValue<double>(_Lufttemperatur);
		}

		public override void clearData()
		{
			_Lufttemperatur.Clear();
		}
	}
}
