/*
 * Represents one display, built from its JSON announcement or by hand, and holds its advertised
 * services with their ports. getPort reads those ports to open a JSON WebSocket to the navdata
 * service and a MirrorProtocol stream to the remote protocol service. So Services, IP and
 * MacAddressData must be set before either connection is opened. Socket and stream events are
 * forwarded through this object's own events to its subscribers.
 */
using Newtonsoft.Json;
using System;
using System.Drawing;
using WebSocket4Net;

namespace OBLEVIO.GoFreeLibrary
{
	public class MFD
	{
		/// <summary>
		/// The JSON WebSocket; null when no connection is open.
		/// </summary>
		private WebSocket4Net.WebSocket nss;

		public string Name = string.Empty;

		public string IP = string.Empty;

		public byte[] MacAddressData = new byte[0];

		public string Model = string.Empty;

		public MFDService[] Services = new MFDService[0];

		/// <summary>
		/// Screen mirror stream; InitializeScreenMirrorProtocol replaces it and closeMfdStream sets
		/// it to null.
		/// </summary>
		private MirrorProtocol _mfdStream;

		public bool useRemoteProtocol = true;

		public event StringEventHandler AddInfo;

		public void OnAddInfo(string methodeName, string message)
		{
			if (this.AddInfo != null && !string.IsNullOrEmpty(message))
			{
				StringEventArgs args = new StringEventArgs($"MFD.{methodeName}: {message}");
				this.AddInfo(this, args);
			}
		}

		private void Handle_AddInfo(object sender, StringEventArgs args)
		{
			this.AddInfo?.Invoke(sender, args);
		}

		public event MirrorConnectionStateChangedEventHandler MirrorConnectionStatusChanged;

		private void Handle_MirrorConnectionStatusChanged(object sender, MirrorConnectionStateChangedEventArgs e)
		{
			this.MirrorConnectionStatusChanged?.Invoke(this, e);
		}

		public event JsonMessageReceivedHandler JsonMessageReceived;

		public event JsonDataReceivedHandler JsonDataReceived;

		public event EventHandler JsonConnectionOpened;

		public event EventHandler JsonConnectionClosed;

		public event JsonErrorHandler JsonError;

		/// <summary>
		/// Returns the port of the first service that matches, or 0 when Services is null or
		/// nothing matches.
		/// </summary>
		public int getPort(eService service)
		{
			int num = 0;
			if (Services != null)
			{
				MFDService[] services = Services;
				foreach (MFDService mFDService in services)
				{
					if (mFDService.getService() == service)
					{
						num = (int)mFDService.getPort();
						break;
					}
				}
			}
			return num;
		}

		public bool isServiceAvailable(eService service)
		{
			return getPort(service) > 0;
		}

		public override string ToString()
		{
			return $"{Name} ({Model}, {IP})";
		}

		public void Disconnect()
		{
			closeJsonConnection();
			closeMfdStream();
		}

		public string getRtspUrl()
		{
			if (NetworkHelper.ping(IP))
			{
				return $"rtsp://{IP}:{getPort(eService.rtsp)}/screenmirror/";
			}
			return string.Empty;
		}

		/// <summary>
		/// Any earlier socket is closed first. A new one is opened only if the navdata port is
		/// listed and the display answers a ping, and true means Open was called.
		/// </summary>
		public bool openJsonConnection()
		{
			bool result = false;
			if (isServiceAvailable(eService.navico_navdata_websocket))
			{
				closeJsonConnection();
				int num = getPort(eService.navico_navdata_websocket);
				if (num > 0 && NetworkHelper.ping(IP))
				{
					string text = $"ws://{IP}:{num}";
					nss = new WebSocket(text, "", null, null, "", "", WebSocketVersion.None);
					nss.Opened += OnJsonConnectionOpened;
					nss.Error += OnJsonError;
					nss.Closed += OnJsonConnectionClosed;
					nss.MessageReceived += OnJsonMessageReceived;
					nss.DataReceived += OnJsonDataReceived;
					nss.Open();
					result = true;
					OnAddInfo("openJsonConnection()", $"service 'navico_navdata_websocket' connected ({IP}:{num})");
				}
			}
			return result;
		}

		private void OnJsonDataReceived(object sender, DataReceivedEventArgs e)
		{
			string text = $"service 'navico_navdata_websocket': DataReceived '{BitConverter.ToString(e.Data)}'";
			OnAddInfo("OnJsonDataReceived()", text);
			Console.WriteLine(text);
			this.JsonDataReceived?.Invoke(sender, e);
		}

		private void OnJsonMessageReceived(object sender, MessageReceivedEventArgs e)
		{
			string text = $"service 'navico_navdata_websocket': MessageReceived '{e.Message}'";
			OnAddInfo("OnJsonMessageReceived()", text);
			Console.WriteLine(text);
			this.JsonMessageReceived?.Invoke(sender, e);
		}

		private void OnJsonConnectionClosed(object sender, EventArgs e)
		{
			// The socket is released first, so a subscriber that opens the connection again gets a
			// fresh one that stays.
			closeJsonConnection();
			this.JsonConnectionClosed?.Invoke(sender, e);
		}

		private void OnJsonError(object sender, SuperSocket.ClientEngine.ErrorEventArgs e)
		{
			this.JsonError?.Invoke(sender, e);
		}

		private void OnJsonConnectionOpened(object sender, EventArgs e)
		{
			this.JsonConnectionOpened?.Invoke(sender, e);
		}

		/// <summary>
		/// The handlers are removed before Close, so this close does not raise JsonConnectionClosed
		/// or reenter through OnJsonConnectionClosed.
		/// </summary>
		public void closeJsonConnection()
		{
			if (nss != null)
			{
				nss.Opened -= OnJsonConnectionOpened;
				nss.Error -= OnJsonError;
				nss.Closed -= OnJsonConnectionClosed;
				nss.MessageReceived -= OnJsonMessageReceived;
				if (nss.State == WebSocketState.Open)
				{
					nss.Close();
				}
				OnAddInfo("closeJsonConnection", "service 'navico_navdata_websocket' disconnected");
			}
			nss = null;
		}

		public bool isJsonOpened()
		{
			bool result = false;
			if (nss != null && nss.State == WebSocketState.Open)
			{
				result = true;
			}
			return result;
		}

		/// <summary>
		/// Returns false without sending when the socket is not open.
		/// </summary>
		public bool jsonEventSetWaypoint()
		{
			bool result = false;
			if (nss != null && isJsonOpened())
			{
				string text = "{\"EventSet\":[{\"id\":6}]}";
				nss.Send(text);
				result = true;
				OnAddInfo("jsonEventSetWaypoint()", $"service 'navico_navdata_websocket': send '{text}'");
			}
			return result;
		}

		/// <summary>
		/// Sends nothing when the request is empty or the socket is not open.
		/// </summary>
		public bool jsonSendString(string jsonreq)
		{
			bool result = false;
			if (!string.IsNullOrEmpty(jsonreq) && isJsonOpened())
			{
				nss.Send(jsonreq);
				result = true;
				OnAddInfo("jsonSendString()", $"service 'navico_navdata_websocket': send '{jsonreq}'");
			}
			return result;
		}

		public MirrorProtocol getMFDStream()
		{
			// Builds a new stream when none exists or the current one has dropped; the old one is
			// closed first.
			if (_mfdStream == null || !_mfdStream.isConnected())
			{
				InitializeScreenMirrorProtocol();
			}
			return _mfdStream;
		}

		public void closeMfdStream()
		{
			if (_mfdStream != null)
			{
				_mfdStream.Close();
				_mfdStream = null;
				OnAddInfo("closeMfdStream()", "service 'navico_mfd_remote_protocol' disconnected");
			}
		}

		/// <summary>
		/// Does nothing when useRemoteProtocol is false; when there is no remote protocol port, it
		/// only logs a message.
		/// </summary>
		public void InitializeScreenMirrorProtocol()
		{
			if (useRemoteProtocol)
			{
				int num = getPort(eService.navico_mfd_remote_protocol);
				if (num > 0)
				{
					OnAddInfo("InitializeScreenMirrorProtocol()", $"connect service 'navico_mfd_remote_protocol' on {IP}:{num}");
					// A stream of an earlier call is closed, so repeated calls keep one per display.
					closeMfdStream();
					// MacAddressData is handed to the stream, so it must be set before this call.
					_mfdStream = new MirrorProtocol(IP, num, MacAddressData);
					_mfdStream.AddInfo += Handle_AddInfo;
					_mfdStream.MirrorConnectionStatusChanged += Handle_MirrorConnectionStatusChanged;
					_mfdStream.Open();
				}
				else
				{
					OnAddInfo("InitializeScreenMirrorProtocol()", $"could not connect service 'navico_mfd_remote_protocol' on {IP}:{num}");
				}
			}
		}

		public bool isMirrorProtocolConnected()
		{
			if (_mfdStream != null)
			{
				return _mfdStream.isConnected();
			}
			return false;
		}

		/// <summary>
		/// Returns a zero size while the mirror stream is not connected.
		/// </summary>
		public SizeF getVideoSize()
		{
			if (isMirrorProtocolConnected())
			{
				return new SizeF(_mfdStream.ScreenWidth, _mfdStream.ScreenHeight);
			}
			return default(SizeF);
		}

		public void setWaypoint()
		{
			string text = "{\"EventSet\":[{\"id\":6, \"latitude\":50.9892, \"longitude\":-1.4975,\"wpName\":\"TestWaypoint-1\"}]}";
			nss.Send(text);
		}
	}
}
