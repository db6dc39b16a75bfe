using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
	#region class TDBS
	/*
	The DBS sentence is the distance from the water surface to the upper vertical reference level.
	The value is given in feet, meters and fathoms.
	*/
	public class TDBS : AbstractNMEAData
	{
		public Double ? DepthSurface;

		public TDBS(String data)
			: base(data)
		{

		}

		protected override void parse()
		{
			String[] raw = cutCRC().Split(',');

			Double ? dval = null;
			for (int i = 0; i < (raw.Length / 2); i++)
			{
				String unit = getParam(raw, i * 2 + 2);
				// Read as a decimal number, so fractions survive.
				Double ? val = getParamAsDouble(raw, i * 2 + 1);
				if (val.HasValue)
				{
					switch (unit)
					{
						case "f":
							if (!dval.HasValue)
							{
								dval = val * FtToM;
							}
							break;
						// A metre value overrides feet or fathoms read before it.
						case "M":
							dval = val;
							break;
						case "F":
							if (!dval.HasValue)
							{
								dval = val * FadenToM;
							}
							break;
						default :
							// there is no unit given!
							break;
					} // end of switch(unit)
				} // end of if (val != null)
			} // end of for (i = 0; i < (raw.length / 2); i ++)
			this.DepthSurface = dval;
		} // end of function Parse()
	} // end of class TDBS
	#endregion

	#region class C_DBS
	public class C_DBS : TrackInfoBase
	{
		/// <summary>
		/// Readings with their time of receipt; grows until clearData.
		/// </summary>
		private List<TTimeValue<Double>> _DepthSurface = new List<TTimeValue<Double>>();
		#region increment variable destructor
		/// <summary>
		/// clear all informations about the DBS sentence
		/// </summary>
		override public void clearData()
		{
			this._DepthSurface.Clear();
		}
		#endregion

		#region adder
		/// <summary>
		/// add everything from a DBS sentence
		/// </summary>
		/// <param name="DBS"></param>
		public void add(TDBS DBS)
		{
			if (DBS != null)
			{
				this.addDepthSurface(DBS.DepthSurface);
			}
		}
		/// <summary>
		/// add the depth to the list
		/// </summary>
		/// <param name="value"></param>
		private void addDepthSurface(Double ? value)
		{
			if (value.HasValue)
			{
				this._DepthSurface.Add(new TTimeValue<double>(value.Value));
			}
		}
		#endregion

		#region getter for DBS sentence data
		/// <summary>
		/// returns the newest, not to old depth or null
		/// </summary>
		/// <returns></returns>
		public Double ? getLastDepthSurface()
		{
			// Null when there are no readings or the newest is too old.
			return this.getNewestValue<Double>(_DepthSurface);
		}
		#endregion
	} // end of class C_DBS
	#endregion
} // end of root namespace OBLEVIO.NMEA0183
