/*
 * Reads a barometric sentence in which field 3 is the value and field 4 its unit. The value is
 * converted to hPa for "B", "P" and "T", so 1.0132 B gives 1013.2; other units leave the number
 * unchanged.
 */
using System;


namespace OBLEVIO.NMEA0183
{
	public class TMMB : AbstractNMEAData
	{
		public double? Luftdruck;

		public TMMB(string data) : base(data)
		{
		}

		protected override void parse()
		{
			double? Value;
			string Einheit;
			string[] param = cutCRC().Split(new char[] { ',' });
			Value = getParamAsDouble(param, 3);
			Einheit = getParam(param, 4).ToUpper();
			if (Value.HasValue)
			{
				switch (Einheit)
				{
					case "B":
						Value = Value.Value * BarTohPa;
						break;
					case "P":
						Value = Value.Value * PascalTohPa;
						break;
					case "T":
						Value = Value.Value * TorrTohPa;
						break;
				}
			}
			Luftdruck = Value;
		}
	}
}
