/*
 * Connects a TCP client socket to one IPv4 address and port and passes each received chunk of up
 * to 256 bytes to OnDataArrival as a new array of exactly that length. Receiving is a chain of
 * asynchronous reads, each callback starting the next. A timer ticking every 50 ms adds to a
 * counter that each receive resets, so OnTimeout fires once after about 5 s of silence. IsOpen
 * probes the connection at most every three seconds, and ReopenIfNeeded reconnects after Close or
 * a peer disconnect.
 */
using System;
using System.Text;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.IO;

namespace OBLEVIO.NMEAReader
{
	public class TCPListener : INMEAReader
	{
		private int _id = 0;
	    public event DataArrivalHandler OnDataArrival;
	    public event TimeoutHandler OnTimeout;

		private Socket Sock;
		/// <summary>
		/// Only read, never set, so the timeout stays 5000 ms: with 50 ms ticks OnTimeout fires on
		/// the 101st silent tick, when ms reaches 5050.
		/// </summary>
		private int timeout = 5000;
		private string _description = string.Empty;
		private string _lasterror = string.Empty;
		private Timer timer;
		private int ms = 0;
		private int interval = 50;
		private byte[] buff = new byte[256];
		/// <summary>
		/// MaxValue makes Now minus lastCheck negative, so poll skips its probe until Open sets a
		/// real time.
		/// </summary>
		private DateTime lastCheck = DateTime.MaxValue;

		private IPAddress _address;
		private int _port;

		#region constructors
		public TCPListener(IPAddress address, int port, string desc)
		{
			this.init(0, address, port, desc);
		}
		public TCPListener(int id, IPAddress address, int port, string desc)
		{
			this.init(id, address, port, desc);
		}
		private void init(int id, IPAddress address, int port, string desc)
		{
			this._address = address;
			this._port = port;
			this._description = desc;
			this._id = id;
		}
		#endregion


		public bool Open()
		{
			if (disposing) return false;
			try
			{
				// The socket and timer of an earlier open are released first, and the timeout
				// count starts anew, also after a timeout has stopped it.
				Close();
				interval = 50;
				ms = 0;
				// InterNetwork makes this an IPv4 socket; Connect blocks and throws on failure,
				// which the catch stores in LastError before returning false.
				Sock = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
				IPEndPoint LocalPort = new IPEndPoint(this._address, this._port);
				Sock.Connect(LocalPort);
				if (Sock.Connected)
				{
					// start listener to provide timeouts
					if (timeout > 0)
						timer = new Timer(new TimerCallback(HandleTimerElapsed), null, 0, interval);
					// connect callback
					Sock.BeginReceive(buff, 0, 256, SocketFlags.None, new AsyncCallback(OnReceive), Sock);
				}
				// The first real probe in poll comes three seconds after this.
				lastCheck = DateTime.Now;
				return (Sock.Connected);
			}
			catch (Exception e)
			{
				_lasterror = e.Message; // push error for calling class
			}
			return false;
		}

		// Asynchronous onReceive routine
		private void OnReceive(IAsyncResult ar)
		{
			if (disposing) return;
			interval = 50;
			ms = 0;
			try
			{
				Socket sock = (Socket)ar.AsyncState;
				// EndReceive returns 0 when the peer closes: the socket is closed, so that
				// ReopenIfNeeded connects anew.
				int bytesRead = sock.EndReceive(ar);
				if (bytesRead == 0) { Close(); return; }
				// The copy is handed to subscribers, so they never see the buffer that the next
				// read fills.
				byte[] buffcp = new byte[bytesRead];
				Array.Copy(buff, buffcp, bytesRead);
				// call to interested parties
				if (OnDataArrival != null) OnDataArrival(this, buffcp);
				//new data
				buff = new byte[256];
				sock.BeginReceive(buff, 0, 256, SocketFlags.None, OnReceive, sock);
			}
			catch (Exception e)
			{
				_lasterror = e.Message; // push error for calling class
				// Re-arms only for the current socket; after Close sets Sock to null, a failing
				// callback from the old socket ends here instead of reading again.
				Socket sock = ar.AsyncState as Socket;
				if (!disposing && sock != null && sock == Sock)
				{
					try
					{
						buff = new byte[256];
						sock.BeginReceive(buff, 0, 256, SocketFlags.None, OnReceive, sock);
					}
					catch (Exception ex)
					{
						_lasterror = ex.Message; // push error for calling class
					}
				}
			}
		}

		private void HandleTimerElapsed(object obj)
		{
			if (disposing) return;
			// Zero means the timeout was already reported; counting stays stopped until OnReceive
			// or Open sets interval back to 50.
			if (interval > 0)
			{
				ms += interval;
				if (ms > timeout)
				{
					interval = 0;
					if (OnTimeout != null) OnTimeout(this, new EventArgs());
				}
			}
		}

		// Writes data to the port
		public int Send(string data)
		{
			if (disposing) return 0;
			int ret = 0;
			if (!string.IsNullOrEmpty(data))
			{
				// Characters outside ASCII are encoded as '?', one byte each, so the return value
				// equals the byte count from Send(byte[]).
				byte[] buff = System.Text.ASCIIEncoding.ASCII.GetBytes(data.ToCharArray());
                ret = Send(buff);
			}
			return ret;
		}
		public int Send(byte[] data)
		{
			if (disposing) return 0;
			int ret = 0;
			// Returns 0 when the connection check fails or there is nothing to send.
			if (IsBound && (data != null) && (data.Length > 0))
			{
				ret = Sock.Send(data);
			}
			return ret;
		}

		public bool isEqualTo(string ipaddress, int port)
		{
			return (this._address.ToString().Equals(ipaddress) && this._port == port);
		}

		public int ID { get { return this._id; } }

		public string Name { get { return string.Format("TCP ({0}, {1})", this._address, this._port); } }
		public override string ToString() { return this.Name; }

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

		public string Configuration { get {	return string.Format("{0}:{1}", this._address, this._port); } }

		public string LastError { get { return this._lasterror;	} }

		public bool IsOpen
		{
			get
			{
				if (disposing) return false;
				return ((Sock != null) &&
						 (Sock.Connected) &&
						 IsBound);
			}
		}
		public bool ReopenIfNeeded()
		{
			if (disposing) return false;
			if (IsOpen) return true;
			return Open();
		}

		public void Close()
		{
			// The timer goes first, so no OnTimeout fires while the socket is being torn down.
			if (timer != null)
			{
				timer.Dispose();
				timer = null;
			}
			try
			{
				if (Sock != null)
				{
					if (Sock.Connected)
					{
						Sock.Shutdown(SocketShutdown.Both);
						Sock.Disconnect(false);
					}
					Sock.Close();
					Sock = null; // force release
				}
			}
			catch (Exception e)
			{
				_lasterror = e.Message; // push error for calling class
			}
		}

		#region IDisposable
		#region whoami
		private bool disposing = false;
		public void Dispose()
		{
			disposing = true;
			Close();
		}
		#endregion
		#endregion
		/// <summary>
		/// Beyond Socket.IsBound, this also asks poll whether the peer is still there.
		/// </summary>
		public bool IsBound
		{
			get
			{
				if (Sock == null)
					return false;
				if (!Sock.IsBound)
					return false;
				return poll();
			}
		}
		private bool poll()
		{
			if (disposing) return false;
			// Example: a call 3500 ms after the last probe polls and resets lastCheck; a call
			// within 3000 ms returns true without polling.
			if (DateTime.Now.Subtract(lastCheck).TotalMilliseconds > 3000)
			{
				lastCheck = DateTime.Now;
				// Readable with no bytes waiting means the peer closed the connection, so the
				// socket counts as not open.
				return !(Sock.Poll(0, System.Net.Sockets.SelectMode.SelectRead) && Sock.Available == 0);
			}
			return true;
		}
	}
}
