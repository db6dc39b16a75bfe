/*
 * Listens for UDP datagrams on a local port from any sender, joining a multicast group first when
 * the configured remote address starts with 224 to 239, and passes each datagram's bytes to
 * OnDataArrival as a new array. Receiving is a chain of asynchronous reads into a 1024-byte
 * buffer, each callback starting the next. A 50 ms timer adds to a counter that each datagram
 * resets; once it passes 5000 ms, OnTimeout fires once. IsOpen checks the bind and probes at most
 * every three seconds, and ReopenIfNeeded calls Open when that check fails.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace OBLEVIO.NMEAReader
{
	public class UDPListener : INMEAReader
	{
		private Socket Sock;
		private int _id = 0;
		public event DataArrivalHandler OnDataArrival;
		public event TimeoutHandler OnTimeout;

		/// <summary>
		/// Only read here, so OnTimeout comes when ms reaches 5050, after 101 ticks with no
		/// datagram.
		/// </summary>
		int timeout = 5000;
		private string _description = string.Empty;
		private string _lasterror = string.Empty;
		private Timer timer;
		private int ms = 0;
		private int interval = 50;
		/// <summary>
		/// Holds one datagram of up to 1024 bytes per read.
		/// </summary>
		private byte[] buff = new byte[1024];
		/// <summary>
		/// MaxValue keeps poll from probing until Open sets a real time.
		/// </summary>
		private DateTime lastCheck = DateTime.MaxValue;

		private int _port;
		private string _RemoteIPaddress = "";
		/// <summary>
		/// Fixed at construction from the remote address; Open uses it to set ReuseAddress and join
		/// the group.
		/// </summary>
		private bool multicast = false;

		#region constructors
		public UDPListener(int port, string desc)
		{
			this.init(0, port, string.Empty, desc);
		}
		public UDPListener(int port, string RemoteIPaddress, string desc)
		{
			this.init(0, port, RemoteIPaddress, desc);
		}
		public UDPListener(int id, int port, string desc)
		{
			this.init(id, port, string.Empty, desc);
		}
		public UDPListener(int id, int port, string RemoteIPaddress, string desc)
		{
			this.init(id, port, RemoteIPaddress, desc);
		}
		private void init(int id, int port, string RemoteIPaddress, string desc)
		{
			this._port = port;
			if (string.IsNullOrEmpty(RemoteIPaddress)) RemoteIPaddress = "0.0.0.0";
			this._RemoteIPaddress = RemoteIPaddress;
			this.multicast = isMulticastAddress(RemoteIPaddress);
			this._description = desc;
			this._id = id;
		}
		#endregion


		public bool Open()
		{
			if (disposing) return false;
			try
			{
				Sock = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp);
				// ReuseAddress must be set before Bind so that other sockets can bind the same
				// port for the group.
				if (multicast) Sock.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, 1);
				// Binds on every local interface, whatever the remote address is.
				IPEndPoint LocalPort = new IPEndPoint(IPAddress.Any, this._port);
				Sock.Bind(LocalPort);
				// Joining needs a bound socket; a malformed address makes IPAddress.Parse throw,
				// and the catch records it and returns false.
				if (multicast) Sock.SetSocketOption(SocketOptionLevel.IP, SocketOptionName.AddMembership,
				  new MulticastOption(IPAddress.Parse(this._RemoteIPaddress), IPAddress.Any));

				if (Sock.IsBound)
				{
					// start listener to provide timeouts
					if (timeout > 0)
						timer = new Timer(new TimerCallback(HandleTimerElapsed), null, 0, interval);
					// connect callback
					if (!string.IsNullOrEmpty(this._RemoteIPaddress))
					{
						// INADDR_ANY -> 0.0.0.0 : accept from anyone
						EndPoint IP = new IPEndPoint(IPAddress.Any, this._port);
						// IPAddress.Any as the source accepts a datagram from any sender.
						Sock.BeginReceiveFrom(buff, 0, 1024, SocketFlags.None, ref IP, OnReceive, Sock);
					}
					else
					{
						Sock.BeginReceive(buff, 0, 1024, SocketFlags.None, OnReceive, Sock);
					}
				}
				lastCheck = DateTime.Now;
				// A bound socket counts as opened; UDP needs no peer to be present.
				return Sock.IsBound;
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
				// This branch must match the one Open used, because EndReceiveFrom only completes
				// a BeginReceiveFrom.
				if (!string.IsNullOrEmpty(this._RemoteIPaddress))
				{
					EndPoint IP = new IPEndPoint(IPAddress.Any, this._port);
					int bytesRead = sock.EndReceiveFrom(ar, ref IP);
					// Each completed read is one datagram, so bytesRead is that datagram's length,
					// and the copy has exactly that size.
					byte[] buffcp = new byte[bytesRead];
					Array.Copy(buff, buffcp, bytesRead);
					// call to interested parties
					if (OnDataArrival != null) OnDataArrival(this, buffcp);
					//new data
					buff = new byte[1024];
					sock.BeginReceiveFrom(buff, 0, 1024, SocketFlags.None, ref IP, OnReceive, sock);
				}
				else
				{
					int bytesRead = sock.EndReceive(ar);
					byte[] buffcp = new byte[bytesRead];
					Array.Copy(buff, buffcp, bytesRead);
					// call to interested parties
					if (OnDataArrival != null) OnDataArrival(this, buffcp);
					//new data
					buff = new byte[1024];
					sock.BeginReceive(buff, 0, 1024, SocketFlags.None, OnReceive, sock);
                }
			}
			catch (Exception e)
			{
				_lasterror = e.Message; // push error for calling class
				Socket sock = ar.AsyncState as Socket;
				// Only the current socket is re-armed; after Close sets Sock to null, callbacks
				// from the old socket stop here.
				if (!disposing && sock != null && sock == Sock)
				{
					try
					{
						buff = new byte[1024];
						if (!string.IsNullOrEmpty(this._RemoteIPaddress))
						{
							EndPoint IP = new IPEndPoint(IPAddress.Any, this._port);
							sock.BeginReceiveFrom(buff, 0, 1024, SocketFlags.None, ref IP, OnReceive, sock);
						}
						else
						{
							sock.BeginReceive(buff, 0, 1024, SocketFlags.None, OnReceive, sock);
						}
					}
					catch (Exception ex)
					{
						_lasterror = ex.Message; // push error for calling class
					}
				}
			}
		}
		#region timer event
		[System.Diagnostics.DebuggerStepThrough]
		private void HandleTimerElapsed(object obj)
		{
			if (disposing) return;
			// Zero means the timeout was already reported; counting resumes only when OnReceive
			// sets interval back to 50.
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
		#endregion

		public int Send(string data)
		{
			return 0;
		}
		public int Send(byte[] data)
		{
			return 0;
		}

		public int ID { get { return this._id; } }

		/// <summary>
		/// Example: port 10110 gives "UDP (10110)".
		/// </summary>
		public string Name { get { return string.Format("UDP ({0})", this._port); } }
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

		public string Configuration { get {	return string.Format("{0}:{1}", this._RemoteIPaddress, this._port); } }

		public string LastError
		{
			get { return this._lasterror; }
		}

		public bool IsOpen
		{
			get
			{
				if (disposing) return false;
				return ((Sock != null) &&
						Sock.IsBound &&
						poll());
			}
		}
		private bool poll()
		{
			if (disposing) return false;
			if (DateTime.Now.Subtract(lastCheck).TotalMilliseconds > 3000)
			{
				lastCheck = DateTime.Now;
				// A socket that polls readable while no bytes are waiting is reported as not open.
				return !(Sock.Poll(0, System.Net.Sockets.SelectMode.SelectRead) && Sock.Available == 0);
			}
			return true;
		}
		public bool ReopenIfNeeded()
		{
			if (disposing) return false;
			return (IsOpen ? true : Open());
		}

		private bool isMulticastAddress(string ip)
		{
			try
			{
				if (!string.IsNullOrEmpty(ip))
				{
					string[] bytes = ip.Split(new char[] { '.' }, 4);
					int firstbyte = int.Parse(bytes[0]);
					// multicast IP is in the range 224 - 239
					if ((firstbyte >= 224) && (firstbyte <= 239)) return true;
				}
			}
			catch (Exception e)
			{
				Console.WriteLine(string.Format("UPDListener.isMulticastAddress({0}):\n{1}", ip, e.Message));
			}
			return false;
		}
		#region CloseWell: generic way to close the listener
		public void Close()
		{
			// The timer is stopped first, so no OnTimeout fires while the socket is closing.
			if (timer != null)
			{
				timer.Dispose();
				timer = null;
			}
			try
			{
				if (Sock != null)
				{
					if (Sock.IsBound)
					{
						// don't shutdown ! you left the building !
						Sock.Close();
					}
					// Null makes IsOpen false, and callbacks from the old socket then fail the
					// match with Sock and stop.
					Sock = null; // double forced release
				}
			}
			catch (Exception e)
			{
				_lasterror = e.Message; // push error for calling class
			}
		}
		#endregion
		
		#region IDisposable
		private bool disposing = false; // no race conditions in class, you're on your own with threaded code
		public void Dispose()
		{
			disposing = true;
			Close();
		}
		#endregion
	}
}
