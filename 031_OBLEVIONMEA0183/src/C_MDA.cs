/*
 * Collects air pressure and air temperature from parsed TMDA records, each stamped with its UTC
 * receive time; the water temperature is not kept. The lists grow until clearData, and the getLast
 * methods return the newest reading only while it is younger than the timeout.
 */
using System.Collections.Generic;


namespace OBLEVIO.NMEA0183
{
	public class C_MDA : TrackInfoBase
	{
		private List<TTimeValue<double>> _Luftdruck = new List<TTimeValue<double>>();
		private List<TTimeValue<double>> _Lufttemperatur = new List<TTimeValue<double>>();


		public void add(TMDA MDA)
		{
			if (MDA != null)
			{
				addLuftdruck(MDA.Luftdruck);
				addLufttemperatur(MDA.Lufttemperatur);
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
			_Luftdruck.Clear();
			_Lufttemperatur.Clear();
		}
	}
}
