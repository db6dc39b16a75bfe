using System;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// 水深
	/// </summary>
	public class TDPT : AbstractNMEAData {
		public TDPT(string data) : base(data) { }
		
		public double? DepthTransducerMeter;//深度m
		public double? OffsetMeter;
		
		protected override void parse() {
			string[] sa = cutCRC().Split(',');//去校验，分割字段
			
			//Depth below transducer:1.5
			DepthTransducerMeter = getParamAsDouble(sa, 1);
			//换能器到水面或者吃水线的距离(positive),若为负数的话为换能器到吃水线的距离。 参考DBT语句的文档说明
			OffsetMeter = getParamAsDouble(sa, 2);
		}
	}
}
