/*
 * Pairs a value with its receive time and does not change either afterwards. The single-argument
 * constructor stamps DateTime.UtcNow, and TrackInfoBase compares that stamp against its timeout.
 */
using System;


namespace OBLEVIO.NMEA0183
{
	public class TTimeValue<T> : ITimeValue<T>
	{
		private T _value;
		private DateTime _received;


		public TTimeValue(T value)
		{
			this._value = value;
			this._received = DateTime.UtcNow;
		}

		public TTimeValue(DateTime received, T value)
		{
			this._value = value;
			this._received = received;
		}

		public DateTime getReceived()
		{
			return this._received;
		}
		public DateTime Received
		{
			get { return this._received; }
		}

		public T getValue()
		{
			return this._value;
		}
		public T Value
		{
			get { return this._value; }
		}
	}
}
