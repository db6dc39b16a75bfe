/*
 * Collects depth readings from parsed DBT sentences into a list, skipping null sentences and
 * missing depths; getLastDepthTransducer hands the list to the base class's getNewestValue, and
 * clearData empties it.
 */
using System.Collections.Generic;

namespace OBLEVIO.NMEA0183 {
	/// <summary>
	/// 测深水深仪
	/// </summary>
	public class C_DBT : TrackInfoBase {
		public void add(TDBT DBT) {
			if (DBT != null) {
				addDepthTransducer(DBT.DepthTransducer);
			}
		}
		
		/// <summary>
		/// Grows with every accepted reading until clearData is called.
		/// </summary>
		private List<TTimeValue<double>> _DepthTransducer = new List<TTimeValue<double>>();
		private void addDepthTransducer(double? value) {
			if (value != null && value.HasValue) {
				_DepthTransducer.Add(new TTimeValue<double>(value.Value));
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
 * $DBTxx,
 **********************************/
