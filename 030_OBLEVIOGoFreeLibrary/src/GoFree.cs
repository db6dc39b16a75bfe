using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace OBLEVIO.GoFreeLibrary
{
	public class GoFree
	{
		/// <summary>
		/// Inputs for one adapter scan; a new set is built for each adapter and handed to the
		/// worker as its argument.
		/// </summary>
		private class TConnectionParameters
		{
			/// <summary>
			/// Receive timeout in milliseconds for each wait on the socket; setTimeout ignores zero
			/// and negative values, so the 5000 default stays.
			/// </summary>
			private int _timeout = 5000;

			private string _lookingForMFD = string.Empty;

			private string _localIP = string.Empty;

			private byte[] _localMacAddressData = new byte[0];

			public int getTimeout() => _timeout;

			public void setTimeout(int value)
			{
				if (value > 0)
				{
					_timeout = value;
				}
			}

			public string getLookingForMFD() => _lookingForMFD;

			public void setLookingForMFD(string value)
			{
				_lookingForMFD = value;
			}

			public string getLocalIP() => _localIP;

			public void setLocalIP(string value)
			{
				_localIP = value;
			}

			public byte[] getLocalMacAddressData() => _localMacAddressData;

			public void setLocalMacAddressData(byte[] value)
			{
				_localMacAddressData = value;
			}
		}

		/// <summary>
		/// Outcome of one adapter scan: whether any new display was taken, and the displays found.
		/// </summary>
		private class TConnectionResult
		{
			private bool _connected;

			private List<MFD> lst_MFDs = new List<MFD>();

			public TConnectionResult(bool connected, List<MFD> list)
			{
				_connected = connected;
				lst_MFDs = list;
			}

			public bool isConnected()
			{
				return _connected;
			}

			public List<MFD> getFoundMFDs()
			{
				return lst_MFDs;
			}
		}

		/// <summary>
		/// Displays added through addDevice. getMfd looks up IPs here, so a display already in this
		/// list is passed over by later scans.
		/// </summary>
		public readonly List<MFD> Devices = new List<MFD>();

		public bool useRemoteProtocol = true;

		/// <summary>
		/// Gates messages marked extended in OnAddInfo; it is set true when a search starts and
		/// false after any addDevice call.
		/// </summary>
		private bool logExtendedDebugInfo = true;

		/// <summary>
		/// Serialises the adapter scans of the parameterless connect, which all share conResult.
		/// </summary>
		private object lockConnect = new object();

		/// <summary>
		/// Signalled by the worker once conResult is stored; scanAdapter waits on it.
		/// </summary>
		private AutoResetEvent _ScanAdapterResetEvent = new AutoResetEvent(false);

		private string _connectionError = string.Empty;

		/// <summary>
		/// Written by the worker and read by the caller after the wait; scanAdapter clears it
		/// before each scan.
		/// </summary>
		private TConnectionResult conResult;

		private object _locker = new object();

		public event MirrorConnectionStateChangedEventHandler MirrorConnectionStatusChanged;

		private void Handle_MirrorConnectionStatusChanged(object sender, MirrorConnectionStateChangedEventArgs e)
		{
			this.MirrorConnectionStatusChanged?.Invoke(this, e);
		}

		public event EventHandler EventDeviceAdded;

		/// <summary>
		/// The event's sender is the added display, not this object.
		/// </summary>
		private void OnDeviceAdded(MFD mfd)
		{
			OnAddInfo("OnDeviceAdded", "Device added - " + mfd.IP, isExtendedInfo: false);
			this.EventDeviceAdded?.Invoke(mfd, EventArgs.Empty);
		}

		public event StringEventHandler AddInfo;

		public void OnAddInfo(string methodeName, string message, bool isExtendedInfo)
		{
			// Example: with logExtendedDebugInfo false, a call with isExtendedInfo true is dropped
			// and one with false is sent; an empty message or a missing subscriber always drops
			// the call.
			if (this.AddInfo != null && !string.IsNullOrEmpty(message) && (logExtendedDebugInfo & isExtendedInfo || !isExtendedInfo))
			{
				StringEventArgs args = new StringEventArgs($"GoFree.{methodeName}: {message}");
				this.AddInfo(this, args);
			}
		}

		private void Handle_AddInfo(object sender, StringEventArgs args)
		{
			this.AddInfo?.Invoke(sender, args);
		}

		public event SearchCompletedHandler EventSearchCompleted;

		public event EventHandler EventMulticastTimedOut;

		private void bgw_ScanAdapter_DoWork(object sender, DoWorkEventArgs e)
		{
			TConnectionParameters tConnectionParameters = (TConnectionParameters)e.Argument;
			string lookingForMFD = tConnectionParameters.getLookingForMFD();
			int timeout = tConnectionParameters.getTimeout();
			string localIP = tConnectionParameters.getLocalIP();
			byte[] localMacAddressData = tConnectionParameters.getLocalMacAddressData();
			List<MFD> Devices = null;
			bool flag = false;
			// Connect returns true when at least one new display with the remote protocol service
			// was found on this adapter.
			flag = Connect(localIP, localMacAddressData, timeout, lookingForMFD, out Devices);
			// The result is stored before Set, so it is in place when the waiting scanAdapter
			// resumes.
			conResult = new TConnectionResult(flag, Devices);
			_ScanAdapterResetEvent.Set();
		}

		/// <summary>
		/// Runs one adapter scan on a worker thread and blocks the calling thread until it
		/// finishes, so scans run one after another.
		/// </summary>
		private void scanAdapter(TConnectionParameters connectionParameters)
		{
			conResult = null;
			BackgroundWorker backgroundWorker = new BackgroundWorker();
			backgroundWorker.DoWork += bgw_ScanAdapter_DoWork;
			backgroundWorker.RunWorkerAsync(connectionParameters);
			_ScanAdapterResetEvent.WaitOne();
		}

		public void searchForMFDDevicesAsync()
		{
			// Turns extended logging back on for the search; addDevice turns it off again.
			logExtendedDebugInfo = true;
			BackgroundWorker backgroundWorker = new BackgroundWorker();
			backgroundWorker.DoWork += bgw_Searching_DoWork;
			backgroundWorker.RunWorkerCompleted += Searching_RunWorkerCompleted;
			backgroundWorker.RunWorkerAsync();
		}

		private void bgw_Searching_DoWork(object sender, DoWorkEventArgs e)
		{
			e.Result = connect();
		}

		/// <summary>
		/// e.Result is the list built by connect(); the found displays go to subscribers but are
		/// not added to Devices.
		/// </summary>
		private void Searching_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
		{
			if (EventSearchCompleted != null)
			{
				EventSearchCompleted(this, new GoFreeSearchResultEventArgs((List<MFD>)e.Result));
			}
		}

		/// <summary>
		/// Scans every adapter in the order NetworkHelper sorts them, with a 5000 ms timeout, and
		/// gathers all the displays found.
		/// </summary>
		private List<MFD> connect()
		{
			List<MFD> list = new List<MFD>();
			List<NetworkHelper.TNetworkAdapter> networkAdaptersSortedByInterfaceType = NetworkHelper.getNetworkAdapterSortedByInterfaceType();
			foreach (NetworkHelper.TNetworkAdapter item in networkAdaptersSortedByInterfaceType)
			{
				TConnectionParameters tConnectionParameters = new TConnectionParameters();
				tConnectionParameters.setTimeout(5000);
				tConnectionParameters.setLookingForMFD(string.Empty);
				tConnectionParameters.setLocalIP(item.IPAddress);
				tConnectionParameters.setLocalMacAddressData(item.PhysicalAddress);
				lock (lockConnect)
				{
					// The lock keeps another scan from replacing conResult before this scan's list
					// is copied.
					scanAdapter(tConnectionParameters);
					while (conResult == null)
					{
						Thread.Sleep(5);
					}
					List<MFD> foundMFDs = conResult.getFoundMFDs();
					list.AddRange(foundMFDs);
				}
			}
			return list;
		}

		/// <summary>
		/// Scans only the adapter whose formatted physical address equals macAddress; when
		/// macAddress is empty or matches none, every adapter is scanned. Devices gathers the
		/// displays from all scans, and the returned flag comes from the last scan made.
		/// </summary>
		public bool connect(int timeout, string MFD_Name, ref string macAddress, out List<MFD> Devices)
		{
			Devices = new List<MFD>();
			bool result = false;
			List<NetworkHelper.TNetworkAdapter> networkAdapterSortedByInterfaceType = NetworkHelper.getNetworkAdapterSortedByInterfaceType();
			string ipaddress = string.Empty;
			byte[] localMacAddressData = null;
			if (!string.IsNullOrEmpty(macAddress))
			{
				foreach (NetworkHelper.TNetworkAdapter item in networkAdapterSortedByInterfaceType)
				{
					if (item.getPhysicalAddress().Equals(macAddress))
					{
						ipaddress = item.IPAddress;
						localMacAddressData = item.PhysicalAddress;
						break;
					}
				}
			}
			if (!string.IsNullOrEmpty(ipaddress))
			{
				TConnectionParameters tConnectionParameters = new TConnectionParameters();
				tConnectionParameters.setTimeout(timeout);
				tConnectionParameters.setLookingForMFD(MFD_Name);
				tConnectionParameters.setLocalIP(ipaddress);
				tConnectionParameters.setLocalMacAddressData(localMacAddressData);
				scanAdapter(tConnectionParameters);
				if (conResult != null)
				{
					Devices.AddRange(conResult.getFoundMFDs());
					result = conResult.isConnected();
				}
			}
			else
			{
				foreach (NetworkHelper.TNetworkAdapter item2 in networkAdapterSortedByInterfaceType)
				{
					TConnectionParameters tConnectionParameters2 = new TConnectionParameters();
					tConnectionParameters2.setTimeout(timeout);
					tConnectionParameters2.setLookingForMFD(MFD_Name);
					tConnectionParameters2.setLocalIP(item2.IPAddress);
					tConnectionParameters2.setLocalMacAddressData(item2.PhysicalAddress);
					scanAdapter(tConnectionParameters2);
					if (conResult != null)
					{
						Devices.AddRange(conResult.getFoundMFDs());
						result = conResult.isConnected();
						if (conResult.getFoundMFDs().Count > 0)
						{
							OnAddInfo("connect(...)", $"GoFree gefunden an Adapter: {item2.Adaptername} ({item2.Friendlyname}), Type:{item2.IfType}, MAC:{item2.getPhysicalAddress()}, IP:{item2.IPAddress}", isExtendedInfo: false);
						}
					}
				}
			}
			return result;
		}

		public string getConnectionError()
		{
			return _connectionError;
		}

		/// <summary>
		/// Adds a display by address without waiting for an announcement, and uses the IP as its
		/// name too. Returns false for text that is not an IP address or for 0.0.0.0. Otherwise it
		/// returns true, even when addDevice skips an IP already listed.
		/// </summary>
		public bool addStaticDevice(string ipaddress, string PhysicalAddress)
		{
			if (IPAddress.TryParse(ipaddress, out IPAddress _) && !"0.0.0.0".Equals(ipaddress))
			{
				OnAddInfo("addStaticDevice", "IP=" + ipaddress, isExtendedInfo: false);
				MFD mFD = new MFD();
				mFD.useRemoteProtocol = useRemoteProtocol;
				mFD.IP = ipaddress;
				mFD.Name = ipaddress;
				mFD.Model = "unknown";
				// Fixed service list with default ports, so getPort finds the JSON socket at 2053
				// and the mirror protocol at 6633.
				mFD.Services = new MFDService[5]
				{
					new MFDService("http", "1", 80u),
					new MFDService("rtsp", "1", 554u),
					new MFDService("nmea-0183", "1", 10110u),
					new MFDService("navico-mfd-rp", "1", 6633u),
					new MFDService("navico-nav-ws", "1", 2053u)
				};
				mFD.AddInfo += Handle_AddInfo;
				// The parsed MAC is set before addDevice, which starts the mirror protocol with
				// it.
				mFD.MacAddressData = NetworkHelper.parsePhysicalAddress(PhysicalAddress);
				addDevice(mFD);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Listens for announcements on one adapter until four repeats arrive or a receive fails.
		/// </summary>
		private bool Connect(string ipaddress, byte[] macAddressData, int timeout, string MFD_Name, out List<MFD> Devices)
		{
			OnAddInfo("bool Connect(...)", $"listen from local ip address '{ipaddress}' to multicast '239.2.1.1:2052'", isExtendedInfo: true);
			Devices = new List<MFD>();
			bool result = false;
			_connectionError = string.Empty;
			if (!string.IsNullOrEmpty(ipaddress) && ipaddress != "0.0.0.0")
			{
				UdpClient udpClient = new UdpClient();
				udpClient.Client.ReceiveTimeout = timeout;
				// Binds port 2052 on all local addresses; the membership below picks the adapter
				// by naming its IP as the multicast interface.
				IPEndPoint localEP = new IPEndPoint(IPAddress.Any, 2052);
				int num = 0;
				try
				{
					MulticastOption optionValue = new MulticastOption(IPAddress.Parse("239.2.1.1"), IPAddress.Parse(ipaddress));
					udpClient.Client.Bind(localEP);
					udpClient.Client.SetSocketOption(SocketOptionLevel.IP, SocketOptionName.AddMembership, optionValue);
					List<string> list = new List<string>();
					MFD mfd = null;
					while (true)
					{
						// localEP is overwritten with the sender's endpoint. If no datagram
						// arrives within the timeout, Receive throws and the catch ends the scan.
						byte[] array = udpClient.Receive(ref localEP);
						// Empty datagrams are skipped without counting as a repeat.
						if (array.Length == 0)
						{
							continue;
						}
						string text = Encoding.ASCII.GetString(array);
						OnAddInfo("bool Connect(...)", $"received data: '{text}'", isExtendedInfo: true);
						mfd = JsonConvert.DeserializeObject<MFD>(text);
						mfd.useRemoteProtocol = useRemoteProtocol;
						mfd.AddInfo += Handle_AddInfo;
						mfd.MacAddressData = macAddressData;
						// New means not in Devices and not yet seen in this scan. Example:
						// displays A and B announce A, B, A, B, A, B; the first two are taken, and
						// the fourth repeat ends the loop.
						if (getMfd(mfd.IP) == null && !list.Contains(mfd.IP))
						{
							list.Add(mfd.IP);
							// A display without a remote protocol port is dropped, but its IP
							// stays in list, so its later announcements count as repeats.
							if (mfd.getPort(eService.navico_mfd_remote_protocol) == 0)
							{
								OnAddInfo("", $"Device '{mfd}' wird ignoriert, weil erforderliche Services nicht unterstützt werden", isExtendedInfo: false);
								continue;
							}
							// A found display goes only into the out list here, but its JSON and
							// mirror connections are opened now.
							Devices.Add(mfd);
							result = true;
							mfd.openJsonConnection();
							mfd.InitializeScreenMirrorProtocol();
							mfd.MirrorConnectionStatusChanged += Handle_MirrorConnectionStatusChanged;
							OnAddInfo("bool Connect(...)", $"add device: '{mfd}'", isExtendedInfo: true);
						}
						else
						{
							num++;
						}
						if (num >= 4)
						{
							break;
						}
					}
				}
				catch (Exception ex)
				{
					// A receive timeout also lands here. A scan that sees fewer than four repeats
					// can only end through this path, so it raises EventMulticastTimedOut.
					OnAddInfo("bool Connect(...)", $"gofree.connect()\n{ex.Message}", isExtendedInfo: true);
					_connectionError = ex.Message;
					this.EventMulticastTimedOut?.Invoke(this, new EventArgs());
				}
				finally
				{
					OnAddInfo("bool Connect(...)", $"network scan finished: {Devices.Count + this.Devices.Count} {((Devices.Count == 1) ? "device" : "devices")} found", isExtendedInfo: true);
					if (udpClient.Client.Connected)
					{
						udpClient.Client.Shutdown(SocketShutdown.Both);
						udpClient.Client.Disconnect(reuseSocket: false);
					}
					// Closing releases port 2052, so the next adapter's scan can bind it again.
					udpClient.Close();
				}
			}
			else
			{
				OnAddInfo("bool Connect(...)", $"invalid local ip address '{ipaddress}'", isExtendedInfo: true);
			}
			return result;
		}

		public void jsonEventSetWaypoint()
		{
			foreach (MFD Device in Devices)
			{
				Device.jsonEventSetWaypoint();
			}
		}

		public void jsonSendString(string jsonreq)
		{
			foreach (MFD Device in Devices)
			{
				Device.jsonSendString(jsonreq);
			}
		}

		/// <summary>
		/// Each display's connections are closed before the list is cleared.
		/// </summary>
		public void DisconnectAllDevices()
		{
			foreach (MFD Device in Devices)
			{
				DisconnectDevice(Device);
			}
			Devices.Clear();
		}

		public void DisconnectDevice(MFD mfd)
		{
			if (mfd != null)
			{
				mfd.closeJsonConnection();
				mfd.closeMfdStream();
			}
		}

		/// <summary>
		/// Ignores a display whose IP is already listed. A display found by a scan has its
		/// connections opened again here, since each open first closes the earlier one.
		/// </summary>
		public void addDevice(MFD mfd)
		{
			if (getMfd(mfd.IP) == null)
			{
				Devices.Add(mfd);
				mfd.openJsonConnection();
				mfd.InitializeScreenMirrorProtocol();
				// A display found by the search is joined already; it is joined only once.
				mfd.MirrorConnectionStatusChanged -= Handle_MirrorConnectionStatusChanged;
				mfd.MirrorConnectionStatusChanged += Handle_MirrorConnectionStatusChanged;
				OnAddInfo("addDevice(MFD)", $"add device: '{mfd.ToString()}'", isExtendedInfo: true);
				OnDeviceAdded(mfd);
			}
			// Runs even when the IP was already listed.
			logExtendedDebugInfo = false;
		}

		public void removeDevice(MFD mfd)
		{
			if (mfd != null)
			{
				DisconnectDevice(mfd);
			}
			Devices.Remove(mfd);
		}

		/// <summary>
		/// Matches the exact IP text; returns null when no display matches.
		/// </summary>
		private MFD getMfd(string ip)
		{
			foreach (MFD Device in Devices)
			{
				if (ip.Equals(Device.IP))
				{
					return Device;
				}
			}
			return null;
		}
	}
}
