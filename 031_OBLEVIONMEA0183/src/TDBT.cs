using System;

namespace OBLEVIO.NMEA0183
{
	#region class TDBT
	/// This sentence is the depth from the transducer - from where the echo was
	/// reflected - to the seafloor.  The values are given in feet, meters, and 
	/// fathoms.
	public class TDBT : AbstractNMEAData
	{
		public Double ? DepthTransducer;

		public TDBT(String data)
			: base(data)
		{

		}

		protected override void parse()
		{
			String[] raw = cutCRC().Split(',');

			Double ? result = null;
			for (int i = 0; i < (raw.Length / 2); i++)
			{
				String unit = getParam(raw, i * 2 + 2);
				// Read as a double, so decimal depths are kept.
				Double ? val = getParamAsDouble(raw, i * 2 + 1);
				if(val.HasValue)
				{
					switch (unit)
					{
						case "f":
							if (!result.HasValue)
							{
								result = val * FtToM;
							}
							break;
						// Metres override; feet and fathoms only fill a still-empty result.
						case "M":
							result = val;
							break;
						case "F":
							if (!result.HasValue)
							{
								result = val * FadenToM;
							}
							break;
						default :
							// there is no unit given!
							break;
					} // end of switch(unit)
				} // end of if (val.HasValue)
			} // end of for (i = 0; i < (raw.length / 2); i ++)
			// In metres; null when no pair was usable.
			this.DepthTransducer = result;
		} // end of function Parse()
	} // end of class TDBT
	#endregion
} // end of root namespace OBLEVIO.NMEA0183
