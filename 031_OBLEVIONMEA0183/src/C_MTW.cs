/*
 * Keeps a time-stamped history of water temperature from TMTW records, which carry a value only
 * when the sentence gave Celsius. getLastWaterTemperature returns the newest reading if it is
 * still within the timeout.
 */
using System.Collections.Generic;


namespace OBLEVIO.NMEA0183
{
	public class C_MTW : TrackInfoBase
	{
		private List<TTimeValue<double>> _WaterTemperature = new List<TTimeValue<double>>();


		public void add(TMTW MTW)
		{
			if (MTW != null)
			{
				addWaterTemperature(MTW.WaterTemperature);
			}
		}

		private void addWaterTemperature(double? value)
		{
			if (value.HasValue)
			{
				_WaterTemperature.Add(new TTimeValue<double>(value.Value));
			}
		}

		public double? getLastWaterTemperature()
		{
			return getNewestValue<double>(_WaterTemperature);
		}

		public override void clearData()
		{
			_WaterTemperature.Clear();
		}
	}
}
