using System;
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183
{
	#region class TDBK
	/*
	The DBK sentence is the depth below the keel.
	The value is given in feet, meters and fathoms.
	*/
	public class TDBK : AbstractNMEAData
	{
		public Double ? DepthKeel;

		public TDBK(String data)
			: base(data)
		{

		}

		protected override void parse()
		{
			String[] raw = cutCRC().Split(',');

			Double ? dval = null;
			// Fields come in value,unit pairs starting at index 1, e.g.
			// "$xxDBK,12.3,f,3.7,M,2.0,F" gives pairs (1,2), (3,4) and (5,6).
			for (int i = 0; i < (raw.Length / 2); i++)
			{
				String unit = getParam(raw, i * 2 + 2);
				// Parsed as a decimal number, like DBT.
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
						// Metres always win; feet and fathoms fill in only while no metre value
						// has been read.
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
			// Null when no pair had both a number and a known unit.
			this.DepthKeel = dval;
		} // end of function Parse()
	} // end of class TDBK
	#endregion

	#region class C_DBK
	public class C_DBK : TrackInfoBase
	{
		/// <summary>
		/// Keeps every reading with its time of receipt; only clearData empties it.
		/// </summary>
		private List<TTimeValue<Double>> _DepthKeel = new List<TTimeValue<Double>>();
		#region increment variable destructor
		/// <summary>
		/// clear all informations about the DBK sentence
		/// </summary>
		override public void clearData()
		{
			this._DepthKeel.Clear();
		}
		#endregion

		#region adder
		/// <summary>
		/// add everything from a DBK sentence
		/// </summary>
		/// <param name="DBK"></param>
		public void add(TDBK DBK)
		{
			if (DBK != null)
			{
				this.addDepthKeel(DBK.DepthKeel);
			}
		}
		/// <summary>
		/// add the depth to the list
		/// </summary>
		/// <param name="value"></param>
		private void addDepthKeel(Double ? value)
		{
			if (value.HasValue)
			{
				this._DepthKeel.Add(new TTimeValue<double>(value.Value));
			}
		}
		#endregion

		#region getter for DBK sentence data
		/// <summary>
		/// returns the newest, not to old depth or null
		/// </summary>
		/// <returns></returns>
		public Double ? getLastDepthKeel()
		{
			// The base class picks the newest reading and drops one that is too old.
			return this.getNewestValue<Double>(_DepthKeel);
		}
		#endregion
	} // end of class C_DBK
	#endregion

} // end of root namespace OBLEVIO.NMEA0183
