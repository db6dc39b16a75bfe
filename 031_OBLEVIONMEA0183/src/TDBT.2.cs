/*
 * Parses a DBT sentence, keeping only its depth in metres.
 */
using System;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// 水深感应器测得的水深
	/// </summary>
	public class TDBT : AbstractNMEAData {
		public TDBT(string data) : base(data) { }
		
		public double? DepthTransducer;	//水深m
		
		protected override void parse()
		{
			string[] sa = cutCRC().Split(',');//去校验，分割字段
			//水深
			DepthTransducer = getParamAsDouble(sa, 3);
		}
	}
}
