using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Ports;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using OBLEVIO.NMEAReader;
using OBLEVIO.NMEA0183.AIS;
using OBLEVIO.NMEA0183.SOLROTOR;

namespace OBLEVIO.NMEA0183
{
	/// <summary>
	/// Reads every NMEA source on one worker thread: the bytes of the listeners and the injected
	/// data are split into sentences, classified, parsed into the Connection and passed on by
	/// events. NMEAThreadHandler forwards every call here.
	/// </summary>
	public class NMEAListenerThread
	{
		/// <summary>
		/// Gets every chunk of bytes as received; the caller keeps ownership of the writer.
		/// </summary>
		public BinaryWriter _logfile;

		private readonly List<INMEAReader> _listeners = new List<INMEAReader>();
		private readonly Connection _connection = new Connection();

		private readonly Queue<KeyValuePair<object, byte[]>> _incoming = new Queue<KeyValuePair<object, byte[]>>();
		private readonly AutoResetEvent _dataArrived = new AutoResetEvent(false);
		/// <summary>
		/// The unfinished sentence of each source, kept until its line end arrives.
		/// </summary>
		private readonly Dictionary<object, StringBuilder> _partial = new Dictionary<object, StringBuilder>();
		/// <summary>
		/// Source key of injected data.
		/// </summary>
		private readonly object _injected = new object();
		private readonly HashSet<INMEAReader> _failed = new HashSet<INMEAReader>();

		private Thread _thread;
		private volatile bool _stop;
		private volatile bool _finished = true;
		private IntPtr _appHandle;
		private long _bytesReceived;

		private SerialPort _vport;
		private UdpClient _udpWriter;
		private IPEndPoint _udpTarget;

		private Geolocation _geolocation;
		private volatile bool _useInternalGPS;

		private static readonly char[] FD = new char[] { '$', '!' };
		private static readonly char[] LineEnd = new char[] { '\r', '\n' };

		#region events
		public event NMEAListenerStringHandler DataReceived;
		public event NMEAListenerHandler DataProcessed;
		public event NMEAListenerDataHandler RawDataReceived;
		public event NMEAListenerDataHandler VPortRawDataReceived;
		public event StringEventHandler AddInfo;

		private void addInfo(string info)
		{
			if (this.AddInfo != null)
			{
				this.AddInfo(this, new StringEventArgs(info));
			}
		}
		#endregion

		#region properties
		public List<INMEAReader> Listeners
		{
			get { return _listeners; }
		}

		public Connection NMEAConnection
		{
			get { return _connection; }
		}

		/// <summary>
		/// When set, the position of the computer's own location sensor is injected as $TCLOC
		/// sentence once a second, and Connection.getPosition reads TCLOC only.
		/// </summary>
		public Boolean UseInternalGPS
		{
			get { return _useInternalGPS; }
			set
			{
				_useInternalGPS = value;
				if (value && _geolocation == null)
				{
					_geolocation = new Geolocation();
					_geolocation.GeoLocationUpdated += Handle_GeoLocationUpdated;
					_geolocation.startWatcher();
				}
			}
		}

		/// <summary>
		/// Passes the data of the sources on to the virtual port.
		/// </summary>
		public Boolean AllowDataTransferToVirtualPort { get; set; }

		/// <summary>
		/// Passes the data written to the virtual port on to the sources.
		/// </summary>
		public Boolean AllowDataTransferToSourcePort { get; set; }
		#endregion

		#region listeners
		public INMEAReader addSerialPortListener(int id, string portname, int baudrate, string comment, Boolean useDTR)
		{
			return addListener(new SerialListener(id, portname, baudrate, comment, useDTR));
		}

		/// <summary>
		/// A listener for the same address and port is added once; the known one is returned.
		/// </summary>
		public INMEAReader addTCPListener(int id, IPAddress ipaddress, int port, string comment)
		{
			lock (_listeners)
			{
				foreach (INMEAReader reader in _listeners)
				{
					TCPListener tcp = reader as TCPListener;
					if (tcp != null && tcp.isEqualTo(ipaddress.ToString(), port))
					{
						return tcp;
					}
				}
			}
			return addListener(new TCPListener(id, ipaddress, port, comment));
		}

		public INMEAReader addUDPListener(int id, int port, string comment)
		{
			return addListener(new UDPListener(id, port, comment));
		}

		/// <summary>
		/// A source already listened to (same kind and name, i.e. port or address) is added once;
		/// the known listener is returned, as the program adds its stored sources at each init.
		/// </summary>
		private INMEAReader addListener(INMEAReader reader)
		{
			lock (_listeners)
			{
				INMEAReader known = _listeners.Find(r => r.GetType() == reader.GetType() && r.Name == reader.Name);
				if (known != null)
				{
					return known;
				}
			}
			reader.OnDataArrival += Handle_DataArrival;
			reader.OnTimeout += Handle_Timeout;
			lock (_listeners)
			{
				_listeners.Add(reader);
			}
			// Listeners added while the thread runs are opened at once.
			if (isRunning())
			{
				openListener(reader);
			}
			return reader;
		}

		public void removeListener(INMEAReader reader)
		{
			if (reader == null)
			{
				return;
			}
			lock (_listeners)
			{
				_listeners.Remove(reader);
			}
			reader.OnDataArrival -= Handle_DataArrival;
			reader.OnTimeout -= Handle_Timeout;
			reader.Close();
			lock (_partial)
			{
				_partial.Remove(reader);
			}
		}

		private INMEAReader[] getListenerArray()
		{
			lock (_listeners)
			{
				return _listeners.ToArray();
			}
		}

		/// <summary>
		/// A failure is reported once, until the listener opens again.
		/// </summary>
		private void openListener(INMEAReader reader)
		{
			bool wasOpen = reader.IsOpen;
			bool open = reader.ReopenIfNeeded();
			bool report;
			lock (_failed)
			{
				report = open ? _failed.Remove(reader) | !wasOpen : _failed.Add(reader);
			}
			if (report)
			{
				addInfo(string.Format("{0}: {1}", reader.Description, open ? "open" : reader.LastError));
			}
		}

		private void Handle_DataArrival(object sender, byte[] data)
		{
			if (data != null && data.Length > 0)
			{
				enqueue(sender, data);
			}
		}

		private void Handle_Timeout(object sender, EventArgs e)
		{
			INMEAReader reader = sender as INMEAReader;
			addInfo(string.Format("{0}: no data", reader != null ? reader.Description : string.Empty));
		}
		#endregion

		#region thread
		public void StartThread(IntPtr appHandle)
		{
			_appHandle = appHandle;
			if (isRunning())
			{
				return;
			}
			_stop = false;
			_finished = false;
			_thread = new Thread(DoWork);
			_thread.IsBackground = true;
			_thread.Name = "NMEAListenerThread";
			_thread.Start();
		}

		public void stopThread()
		{
			_stop = true;
			_dataArrived.Set();
		}

		/// <summary>
		/// True once the thread has left its loop, and before it was started.
		/// </summary>
		public Boolean hasFinished()
		{
			return _finished;
		}

		public Boolean isListening()
		{
			if (!isRunning())
			{
				return false;
			}
			foreach (INMEAReader reader in getListenerArray())
			{
				if (reader.IsOpen)
				{
					return true;
				}
			}
			return false;
		}

		private bool isRunning()
		{
			return _thread != null && _thread.IsAlive && !_stop;
		}

		private void DoWork()
		{
			try
			{
				foreach (INMEAReader reader in getListenerArray())
				{
					openListener(reader);
				}
				DateTime lastCheck = DateTime.UtcNow;
				while (!_stop)
				{
					_dataArrived.WaitOne(100);
					KeyValuePair<object, byte[]> item;
					while (!_stop && dequeue(out item))
					{
						process(item.Key, item.Value);
					}
					readVPort();
					// Lost connections are opened again every 5 seconds.
					if ((DateTime.UtcNow - lastCheck).TotalSeconds >= 5)
					{
						lastCheck = DateTime.UtcNow;
						foreach (INMEAReader reader in getListenerArray())
						{
							openListener(reader);
						}
					}
				}
			}
			catch (Exception ex)
			{
				addInfo(ex.Message);
			}
			finally
			{
				foreach (INMEAReader reader in getListenerArray())
				{
					reader.Close();
				}
				lock (_failed)
				{
					_failed.Clear();
				}
				_finished = true;
			}
		}

		private void enqueue(object source, byte[] data)
		{
			lock (_incoming)
			{
				_incoming.Enqueue(new KeyValuePair<object, byte[]>(source, data));
			}
			_dataArrived.Set();
		}

		private bool dequeue(out KeyValuePair<object, byte[]> item)
		{
			lock (_incoming)
			{
				if (_incoming.Count > 0)
				{
					item = _incoming.Dequeue();
					return true;
				}
			}
			item = default(KeyValuePair<object, byte[]>);
			return false;
		}
		#endregion

		#region input
		/// <summary>
		/// Feeds data as if a source had received it; it is handled as whole sentences.
		/// </summary>
		public void inject(Byte[] data)
		{
			if (data != null && data.Length > 0)
			{
				enqueue(_injected, data);
			}
		}

		public Int64 getBytesReceived()
		{
			return Interlocked.Read(ref _bytesReceived);
		}

		private void Handle_GeoLocationUpdated(object sender, Geolocation.GeoLocationEventargs args)
		{
			if (_useInternalGPS && !string.IsNullOrEmpty(args.TCLOC))
			{
				inject(Encoding.ASCII.GetBytes(args.TCLOC));
			}
		}

		private void process(object source, byte[] data)
		{
			Interlocked.Add(ref _bytesReceived, data.Length);
			if (this.RawDataReceived != null)
			{
				this.RawDataReceived(source, new NMEAListenerDataEventArgs(data));
			}
			writeLog(data);
			forward(data);

			// A datagram and an injection hold whole sentences; a stream may end inside one.
			bool whole = source == _injected || source is UDPListener;
			StringBuilder sb;
			lock (_partial)
			{
				if (!_partial.TryGetValue(source, out sb))
				{
					sb = new StringBuilder();
					_partial.Add(source, sb);
				}
			}
			sb.Append(Encoding.ASCII.GetString(data));
			string text = sb.ToString();
			int end = whole ? text.Length - 1 : text.LastIndexOfAny(LineEnd);
			sb.Clear();
			string rest = text.Substring(end + 1);
			// A stream without line ends is dropped rather than kept growing.
			if (rest.Length < 1024)
			{
				sb.Append(rest);
			}
			foreach (string line in text.Substring(0, end + 1).Split(LineEnd, StringSplitOptions.RemoveEmptyEntries))
			{
				// A start mark inside a line begins the next sentence.
				int start = line.IndexOfAny(FD);
				while (start >= 0)
				{
					int next = line.IndexOfAny(FD, start + 1);
					string sentence = (next < 0 ? line.Substring(start) : line.Substring(start, next - start)).Trim();
					handleSentence(sentence);
					start = next;
				}
			}
		}

		private void handleSentence(string sentence)
		{
			eNMEADataType type = getNMEADataType(sentence);
			if (this.DataReceived != null)
			{
				this.DataReceived(this, new NMEAListenerStringEventArgs(new NMEAData(type, sentence)));
			}
			if (type == eNMEADataType.invalid)
			{
				return;
			}
			try
			{
				AbstractNMEAData data = parse(type, sentence);
				if (data != null && this.DataProcessed != null)
				{
					this.DataProcessed(this, new NMEAListenerEventArgs(type, data));
				}
			}
			catch (Exception ex)
			{
				addInfo(string.Format("{0}: {1}", sentence, ex.Message));
			}
		}

		/// <summary>
		/// Parses the sentence and hands it to the store of its type.
		/// </summary>
		private AbstractNMEAData parse(eNMEADataType type, string sentence)
		{
			switch (type)
			{
				case eNMEADataType.RMC:
					{
						TRMC d = new TRMC(sentence);
						_connection.RMC.add(d);
						return d;
					}
				case eNMEADataType.GLL:
					{
						TGLL d = new TGLL(sentence);
						_connection.GLL.add(d);
						return d;
					}
				case eNMEADataType.GGA:
					{
						TGGA d = new TGGA(sentence);
						_connection.GGA.add(d);
						return d;
					}
				case eNMEADataType.VLW:
					{
						TVLW d = new TVLW(sentence);
						_connection.VLW.add(d);
						return d;
					}
				case eNMEADataType.MTW:
					{
						TMTW d = new TMTW(sentence);
						_connection.MTW.add(d);
						return d;
					}
				case eNMEADataType.ZDA:
					{
						TZDA d = new TZDA(sentence);
						_connection.ZDA.add(d);
						return d;
					}
				case eNMEADataType.VTG:
					{
						TVTG d = new TVTG(sentence);
						_connection.VTG.add(d);
						return d;
					}
				case eNMEADataType.VHW:
					{
						TVHW d = new TVHW(sentence);
						_connection.VHW.add(d);
						return d;
					}
				case eNMEADataType.MWV:
					{
						TMWV d = new TMWV(sentence);
						_connection.MWV.add(d);
						return d;
					}
				case eNMEADataType.VWR:
					{
						TVWR d = new TVWR(sentence);
						_connection.VWR.add(d);
						return d;
					}
				case eNMEADataType.MTA:
					{
						TMTA d = new TMTA(sentence);
						_connection.MTA.add(d);
						return d;
					}
				case eNMEADataType.MMB:
					{
						TMMB d = new TMMB(sentence);
						_connection.MMB.add(d);
						return d;
					}
				case eNMEADataType.DBK:
					{
						TDBK d = new TDBK(sentence);
						_connection.DBK.add(d);
						return d;
					}
				case eNMEADataType.DBS:
					{
						TDBS d = new TDBS(sentence);
						_connection.DBS.add(d);
						return d;
					}
				case eNMEADataType.DBT:
					{
						TDBT d = new TDBT(sentence);
						_connection.DBT.add(d);
						return d;
					}
				case eNMEADataType.DPT:
					{
						TDPT d = new TDPT(sentence);
						_connection.DPT.add(d);
						return d;
					}
				case eNMEADataType.MDA:
					{
						TMDA d = new TMDA(sentence);
						_connection.MDA.add(d);
						return d;
					}
				case eNMEADataType.XDR:
					{
						TXDR d = new TXDR(sentence);
						_connection.XDR.add(d);
						return d;
					}
				case eNMEADataType.TLL:
					{
						TTLL d = new TTLL(sentence);
						_connection.TLL.add(d);
						return d;
					}
				case eNMEADataType.TTM:
					{
						TTTM d = new TTTM(sentence);
						_connection.TTM.add(d);
						return d;
					}
				case eNMEADataType.TCLOC:
					{
						TTCLOC d = new TTCLOC(sentence);
						_connection.TCLOC.add(d);
						return d;
					}
				case eNMEADataType.PINCON:
					{
						TPINCON d = new TPINCON(sentence);
						_connection.PINCON.add(d);
						return d;
					}
				case eNMEADataType.PINMID:
					{
						TPINMID d = new TPINMID(sentence);
						SolrotorMissionManager.getInstance().addMissionData(d);
						return d;
					}
				case eNMEADataType.PINMIS:
					return new TPINMIS(sentence);
				case eNMEADataType.VDM:
					{
						// A fragment is handed on once its message is whole, as the merged sentence.
						return _connection.AIVDM.add(new AIVDM(sentence));
					}
				case eNMEADataType.VDO:
					{
						AIVDO d = new AIVDO(sentence);
						_connection.AIVDO.add(d);
						return d;
					}
				default:
					return new TUnknownData(sentence);
			}
		}

		/// <summary>
		/// The type of a sentence from its address field; the talker of the standard sentences is
		/// not looked at ($GPRMC and $IIRMC are both RMC). A sentence without start mark or with a
		/// wrong checksum is invalid, one of another type unknown.
		/// </summary>
		public static eNMEADataType getNMEADataType(string data)
		{
			if (string.IsNullOrEmpty(data))
			{
				return eNMEADataType.invalid;
			}
			string s = data.Trim();
			if (s.Length < 6 || (s[0] != '$' && s[0] != '!') || !hasValidChecksum(s))
			{
				return eNMEADataType.invalid;
			}
			int end = s.IndexOfAny(new char[] { ',', '*' });
			if (end < 0)
			{
				end = s.Length;
			}
			string address = s.Substring(1, end - 1).ToUpper();
			switch (address)
			{
				case "TCLOC":
					return eNMEADataType.TCLOC;
				case "PINCON":
					return eNMEADataType.PINCON;
				case "PINMID":
					return eNMEADataType.PINMID;
				case "PINMIS":
					return eNMEADataType.PINMIS;
			}
			if (address.Length != 5)
			{
				return eNMEADataType.unknown;
			}
			switch (address.Substring(2))
			{
				case "RMC": return eNMEADataType.RMC;
				case "GLL": return eNMEADataType.GLL;
				case "GGA": return eNMEADataType.GGA;
				case "VLW": return eNMEADataType.VLW;
				case "MTW": return eNMEADataType.MTW;
				case "ZDA": return eNMEADataType.ZDA;
				case "VTG": return eNMEADataType.VTG;
				case "VHW": return eNMEADataType.VHW;
				case "MWV": return eNMEADataType.MWV;
				case "VWR": return eNMEADataType.VWR;
				case "MTA": return eNMEADataType.MTA;
				case "MMB": return eNMEADataType.MMB;
				case "DBK": return eNMEADataType.DBK;
				case "DBS": return eNMEADataType.DBS;
				case "DBT": return eNMEADataType.DBT;
				case "DPT": return eNMEADataType.DPT;
				case "MDA": return eNMEADataType.MDA;
				case "XDR": return eNMEADataType.XDR;
				case "TLL": return eNMEADataType.TLL;
				case "TTM": return eNMEADataType.TTM;
				case "VDM": return eNMEADataType.VDM;
				case "VDO": return eNMEADataType.VDO;
				default: return eNMEADataType.unknown;
			}
		}

		/// <summary>
		/// The checksum after '*' is the XOR of the characters between the start mark and '*'. A
		/// sentence without checksum passes.
		/// </summary>
		private static bool hasValidChecksum(string s)
		{
			int star = s.IndexOf('*');
			if (star < 0 || s.Length < star + 3)
			{
				return true;
			}
			int crc = 0;
			for (int i = 1; i < star; i++)
			{
				crc ^= s[i];
			}
			return crc.ToString("X2").Equals(s.Substring(star + 1, 2).ToUpper());
		}
		#endregion

		#region output
		private void writeLog(byte[] data)
		{
			BinaryWriter log = _logfile;
			if (log != null)
			{
				try
				{
					log.Write(data);
					log.Flush();
				}
				catch (Exception ex)
				{
					_logfile = null;
					addInfo(ex.Message);
				}
			}
		}

		private void forward(byte[] data)
		{
			UdpClient udp = _udpWriter;
			if (udp != null)
			{
				try
				{
					udp.Send(data, data.Length, _udpTarget);
				}
				catch (Exception ex)
				{
					addInfo(ex.Message);
				}
			}
			SerialPort vport = _vport;
			if (AllowDataTransferToVirtualPort && vport != null && vport.IsOpen)
			{
				try
				{
					vport.Write(data, 0, data.Length);
				}
				catch (Exception ex)
				{
					addInfo(ex.Message);
				}
			}
		}

		/// <summary>
		/// What another program writes to the virtual port goes on to the sources.
		/// </summary>
		private void readVPort()
		{
			SerialPort vport = _vport;
			try
			{
				if (vport != null && vport.IsOpen && vport.BytesToRead > 0)
				{
					byte[] data = new byte[vport.BytesToRead];
					int count = vport.Read(data, 0, data.Length);
					Array.Resize(ref data, count);
					if (this.VPortRawDataReceived != null && count > 0)
					{
						this.VPortRawDataReceived(vport, new NMEAListenerDataEventArgs(data));
					}
					if (AllowDataTransferToSourcePort && count > 0)
					{
						foreach (INMEAReader reader in getListenerArray())
						{
							reader.Send(data);
						}
					}
				}
			}
			catch (Exception ex)
			{
				addInfo(ex.Message);
			}
		}

		/// <summary>
		/// Opens the virtual serial port that other programs read the data from.
		/// </summary>
		public Boolean initVPort(String ComportName)
		{
			try
			{
				if (_vport != null)
				{
					_vport.Close();
				}
				_vport = new SerialPort(ComportName, 4800);
				_vport.Open();
				return true;
			}
			catch (Exception ex)
			{
				_vport = null;
				addInfo(ex.Message);
				return false;
			}
		}

		public String getVPortName()
		{
			SerialPort vport = _vport;
			return vport != null ? vport.PortName : String.Empty;
		}

		/// <summary>
		/// Sends all received data to the given UDP port of this computer.
		/// </summary>
		public Boolean initUdpWriter(int port)
		{
			try
			{
				closeUdpWriter();
				_udpTarget = new IPEndPoint(IPAddress.Loopback, port);
				_udpWriter = new UdpClient();
				return true;
			}
			catch (Exception ex)
			{
				addInfo(ex.Message);
				return false;
			}
		}

		public void closeUdpWriter()
		{
			UdpClient udp = _udpWriter;
			_udpWriter = null;
			if (udp != null)
			{
				udp.Close();
			}
		}

		public String getUdpWriterName()
		{
			return _udpWriter != null ? string.Format("UDP ({0})", _udpTarget) : String.Empty;
		}
		#endregion
	}
}
