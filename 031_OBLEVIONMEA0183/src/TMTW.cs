/*
 * Reads the water temperature from field 1 and keeps it only if field 2 is "C" in either case; any
 * other unit leaves WaterTemperature null.
 */
using System;


namespace OBLEVIO.NMEA0183
{
	public class TMTW : AbstractNMEAData
	{
		public double? WaterTemperature;


		public TMTW(string data) : base(data)
		{
		}

		protected override void parse()
		{
			string[] param = cutCRC().Split(new char[] { ',' });
			double? Value = getParamAsDouble(param, 1);
			string Einheit = getParam(param, 2).ToUpper();
			if (Einheit == "C")
			{
				WaterTemperature = Value;
			}
		}
	}
}
