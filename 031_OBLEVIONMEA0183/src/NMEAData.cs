/*
 * Plain carriers that move NMEA traffic between a listener and its subscribers: a typed raw
 * sentence, and event arguments for a raw sentence, a parsed AbstractNMEAData object, or raw
 * bytes.
 */
using System;
using System.Collections.Concurrent;

namespace OBLEVIO.NMEA0183 {
	public class NMEAData {
		/// <summary>
		/// Not set by the constructor; callers assign it.
		/// </summary>
		public int ThreadID;
		public eNMEADataType datatype = eNMEADataType.unknown;
		public string data = String.Empty;

		public NMEAData(eNMEADataType datatype, string data)
		{
			this.data = data;
			this.datatype = datatype;
		}
	}

	public class NMEAListenerStringEventArgs : EventArgs {
		public readonly eNMEADataType dataType = eNMEADataType.unknown;
		public readonly string data = String.Empty;
		public NMEAListenerStringEventArgs(NMEAData data) {
			// A null NMEAData leaves the type unknown and the text empty.
			if(data!=null){
				this.dataType = data.datatype;
				this.data = data.data;
			}
		}
	}

	public class NMEAListenerEventArgs : EventArgs {
		public readonly eNMEADataType dataType;
		public readonly AbstractNMEAData data;
		public NMEAListenerEventArgs(eNMEADataType datatype, AbstractNMEAData data) {
			this.dataType = datatype;
			this.data = data;
		}
	}

	public class NMEAListenerDataEventArgs : EventArgs {
		public readonly byte[] data;
		public NMEAListenerDataEventArgs(byte[] data) {
			this.data = data;
		}
	}
}
