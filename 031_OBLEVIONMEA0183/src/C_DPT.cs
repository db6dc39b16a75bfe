/*
 * Stores depths from parsed DPT sentences, with the sentence's offset added, for getNewestValue in
 * the base class to read back.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// 测深水深仪
	/// </summary>
	public class C_DPT : TrackInfoBase {
		public void add(TDPT DPT) {
			if (DPT != null) {
				addDepthTransducer(DPT);
			}
		}
		
		private List<TTimeValue<double>> _DepthTransducer = new List<TTimeValue<double>>();
		private void addDepthTransducer(TDPT dpt) {
			if (dpt != null) {
				// A sentence without a depth stores nothing, even if it has an offset.
				if (dpt.DepthTransducerMeter.HasValue) {
					double val = dpt.DepthTransducerMeter.Value;
					// E.g. depth 1.5 with offset 0.3 stores 1.8; offset -0.3 stores 1.2; no offset
					// keeps 1.5.
					if (dpt.OffsetMeter.HasValue) {
						val += dpt.OffsetMeter.Value;
						//OffsetMeter：换能器到水面或者吃水线的距离(positive),若为负数的话为换能器到吃水线的距离。 参考DBT语句的文档说明
					}
					_DepthTransducer.Add(new TTimeValue<double>(val));
				}
			}
		}
		public double? getLastDepthTransducer() {
			return getNewestValue(_DepthTransducer);
		}
		
		
		public override void clearData()
		{
			_DepthTransducer.Clear();
		}
	}
}
/**********************************
 * $DPTxx,
 **********************************/
