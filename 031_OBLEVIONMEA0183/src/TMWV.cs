/*
 * Parses a wind sentence only when field 5 is "A". Field 1 is the angle, truncated to an integer
 * and stored as true or relative according to field 2 ("T" or "R", case-sensitive). Field 3 is the
 * speed, converted to knots for "S", "K" and "M" (10 M gives about 19.44) and otherwise kept as
 * given. The speed is stored under the same reference as the angle, and without a parsed angle it
 * is dropped.
 */
namespace OBLEVIO.NMEA0183
{
	public class TMWV : AbstractNMEAData
	{
		public bool ValidFlag;
		public int? WindCourseTrue;
		public int? WindCourseRelativ;
		public double? WindSpeedTrue;
		public double? WindSpeedRelativ;


		public TMWV(string data) : base(data)
		{
		}

		public bool isValid()
		{
			return ValidFlag;
		}

		protected override void parse()
		{
			string[] param = cutCRC().Split(new char[] { ',' });
			if (getParam(param, 5).ToUpper().Equals("A"))
			{
				ValidFlag = true;
			}
			if (isValid())
			{
				int? WindSpeedDirection = getParamAsInt(param, 1);
				if (WindSpeedDirection.HasValue)
				{
					switch (getParam(param, 2))
					{
						case "T":
							WindCourseTrue = WindSpeedDirection;
							break;
						case "R":
							WindCourseRelativ = WindSpeedDirection;
							break;
					}
				}
				double? WindGeschwindikeit = getParamAsDouble(param, 3);
				if (WindGeschwindikeit.HasValue)
				{
					switch (getParam(param, 4))
					{
						case "S":
							WindGeschwindikeit = WindGeschwindikeit.Value * MphToKn;
							break;
						case "K":
							WindGeschwindikeit = WindGeschwindikeit.Value * KmhToKn;
							break;
						case "M":
							WindGeschwindikeit = WindGeschwindikeit.Value * MsToKn;
							break;
					}
				}
				if (WindCourseTrue.HasValue)
				{
					WindSpeedTrue = WindGeschwindikeit;
					return;
				}
				else if (WindCourseRelativ.HasValue)
				{
					WindSpeedRelativ = WindGeschwindikeit;
				}
			}
		}
	}
}
