using System;
using System.Text;
using System.IO.Ports;
using System.Threading;

namespace OBLEVIO.NMEAReader
{
	public class SerialListener : INMEAReader
	{
		public event DataArrivalHandler OnDataArrival;
		public event TimeoutHandler OnTimeout;

		private SerialPort SerialPort;
		private int _id = 0;
		private string _Portname = "Com1";
		private int _Baudrate = 9600;
		private string _description = string.Empty;
		private string _lasterror = string.Empty;
		private int _Databits = 8;
		private StopBits _Stopbits = System.IO.Ports.StopBits.One;
		private bool _useDTR = false;
		private Parity _Parity = System.IO.Ports.Parity.None;
		private int _Timeout = 5000;
		private Timer timer;
		private int ms = 0;
		private int interval = 50;
		/// <summary>
		/// Code page 1252 maps every byte value to a character, so ReadExisting does not drop high
		/// bytes before the ASCII conversion.
		/// </summary>
		private Encoding _Encoding = Encoding.GetEncoding(1252);
		private bool disposing = false;

		#region Constructors
		public SerialListener(string portname, int baudrate, string desc, bool useDTR)
		{
			init(0, portname, baudrate, desc, useDTR);
		}
		public SerialListener(int portnr, int baudrate, string desc, bool useDTR)
		{
			init(0, "COM" + portnr, baudrate, desc, useDTR);
		}
		public SerialListener(int id, int portnr, int baudrate, string desc, bool useDTR)
		{
			init(id, "COM" + portnr, baudrate, desc, useDTR);
		}
		public SerialListener(int id, string portname, int baudrate, string desc, bool useDTR)
		{
			init(id, portname, baudrate, desc, useDTR);
		}
		private void init(int id, string portname, int baudrate, string desc, bool useDTR)
		{
			this._id = id;
			this._Portname = portname;
			this._Baudrate = baudrate;
			this._description = desc;
			this._useDTR = useDTR;
		}
		#endregion

		#region Public functions
		public bool Open()
		{
			if (disposing) return false;
			try
			{
				// Close runs first so that a reopen never holds two SerialPort objects on the same
				// port name and leaves no stale timer running.
				Close(); // First close all open ports (never have two ports with the same name !
						 // Crates new SerialPort object
				SerialPort = new SerialPort(this.Portname, this.Baudrate, this.Parity, this.Databits, this.Stopbits);
				SerialPort.DtrEnable = _useDTR;
				SerialPort.Encoding = Encoding;
				SerialPort.ReadTimeout = this._Timeout;

				//now open port
				SerialPort.Open();
				//and wait for port open
				for (int i = 1; i < 5; i++)
				{
					Thread.Sleep(500);
					if (IsOpen)
					{
						// start listener to provide timeouts
						if (this._Timeout <= 0) break;
						ms = 0;
						interval = 50;
						timer = new Timer(new TimerCallback(HandleTimerElapsed), null, 0, interval);
						break;
					}
				} //while not open
				//
				// If port successfully opened, add the DataReceived event handler
				SerialPort.DataReceived += DataReceived;
				// and return
				return IsOpen;
			}
			catch (Exception e)
			{
				_lasterror = e.Message; // push error for calling class
			}
			return false;
		}

		private void DataReceived(object sender, System.IO.Ports.SerialDataReceivedEventArgs e)
		{
			if (disposing) return;
			// Data arrival resets the timeout counter and re-arms it after a timeout.
			interval = 50;
			ms = 0;
			// ReadExisting decodes the bytes with Encoding (code page 1252 by default).
			// Re-encoding as ASCII turns any character above 127 into '?', so subscribers only get
			// 7-bit bytes.
			string sdata = ((SerialPort)sender).ReadExisting();
			// convert string back to byte array
			byte[] bdata = ASCIIEncoding.ASCII.GetBytes(sdata);
			//
			// inform sendors and subscribers
			if (OnDataArrival != null) OnDataArrival(this, bdata);
		}

		private void HandleTimerElapsed(object obj)
		{
			if (disposing) return;
			if (IsOpen)
			{
				if (interval > 0)
				{
					ms += interval;
					// Each tick adds interval to ms. With 50 ms ticks and a 5000 ms timeout,
					// OnTimeout fires on the 101st tick (5050 ms). Setting interval to 0 stops the
					// counting, so the event is raised once.
					if (ms > this._Timeout)
					{
						interval = 0;
						if (OnTimeout != null) OnTimeout(this, new EventArgs());
					}
				}
			}
		}
		// 
		// Removes DataReceived event handler from the port, flushed the port and closes it
		// Calling Close() on a closed port does not cause problems
		public void Close()
		{
			if (timer != null)
			{
				timer.Dispose();
				timer = null;
			}
			try
			{
				if (SerialPort != null)
				{
					// remove event handler
					SerialPort.DataReceived -= DataReceived;
					// flush incoming data buffer and close the port if necessary
					if (SerialPort.IsOpen)
					{
						SerialPort.Close();
						SerialPort.Dispose();
					}
					//
					//remove object
					// or should we leave the port open and only remove the event handler ?
					// if object isn't removed after a reopen the event handler must be removed
					SerialPort = null;
				}
			}
			catch (Exception e)
			{
				_lasterror = e.Message; // push error for calling class
			}
		}
		// Writes data to the serial port
		public int Send(string data)
		{
			if (disposing) return 0;
			int ret = 0;
			if (IsOpen)
			{
				if (!string.IsNullOrEmpty(data))
					SerialPort.Write(data); // this is a weird one: http://msdn.microsoft.com/en-us/library/ms143353(v=vs.80).aspx
				// Returns the string length in characters, not in encoded bytes. An empty string
				// returns 0 without writing.
				ret = (data == null) ? 0 : data.Length; // bytes in = return code
			}
			return ret;
		}
		public int Send(byte[] data)
		{
			if (disposing) return 0;
			int ret = 0;
			if (IsOpen)
			{
				if ((data != null) && (data.Length > 0))
					SerialPort.Write(data, 0, data.Length);
				ret = data.Length; // bytes in = return code
			}
			return ret;
		}
		#endregion

		#region Properties
		public int ID { get { return this._id; } }
		public string Name { get { return string.Format("RS232 ({0})", Portname); } }
		public string Description
		{
			get
			{
				if (string.IsNullOrEmpty(this._description))
					return this.Name;
				else
					return this._description;
			}
		}
		public string Configuration
		{
			get
			{
				// The "8, n, 1" part is fixed text and does not follow the Databits, Parity and
				// Stopbits properties.
				return string.Format("{0}, {1}, 8, n, 1, DTR:={2}", this.Name, this.Baudrate, this._useDTR);
			}
		}
		public override string ToString()
		{
			return string.Format("RS232 ({0})", Configuration);
		}
		public string LastError { get { return this._lasterror; } }
		public bool IsOpen
		{
			get
			{
				if (disposing) return false;
				return ((SerialPort != null) && SerialPort.IsOpen);
			}
		}
		public bool ReopenIfNeeded()
		{
			if (disposing) return false;
			if (IsOpen) return IsOpen;
			return Open();
		}
		public string Portname
		{
			get { return this._Portname; }
			// All port settings are ignored while the port is open. They take effect on the next
			// Open.
			set { if (!IsOpen) this._Portname = value; }
		}
		public int Baudrate
		{
			get { return this._Baudrate; }
			set { if (!IsOpen) this._Baudrate = value; }
		}
		public Parity Parity
		{
			get { return this._Parity; }
			set { if (!IsOpen) this._Parity = value; }
		}
		public int Databits
		{
			get { return this._Databits; }
			set { if (!IsOpen) this._Databits = value; }
		}
		public StopBits Stopbits
		{
			get { return this._Stopbits; }
			set { if (!IsOpen) this._Stopbits = value; }
		}
		public Encoding Encoding
		{
			get { return this._Encoding; }
			set { if (!IsOpen) this._Encoding = value; }
		}
		#endregion

		#region IDisposable

		public void Dispose()
		{
			// Set before Close so that a late DataReceived or timer callback returns at once.
			disposing = true;
			Close();
		}

		#endregion
	}
}
