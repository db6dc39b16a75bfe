using System;
using System.Collections.Generic;
using System.Globalization;
using System.Net.NetworkInformation;
using System.Net.Sockets;

namespace OBLEVIO.GoFreeLibrary
{
	/// <summary>
	/// The local network adapters a display search listens on.
	/// </summary>
	public static class NetworkHelper
	{
		public class TNetworkAdapter
		{
			public string Adaptername = string.Empty;
			public string Friendlyname = string.Empty;
			public string IPAddress = string.Empty;
			public byte[] PhysicalAddress = new byte[0];
			public NetworkInterfaceType IfType;

			/// <summary>
			/// The MAC as "00:1A:2B:3C:4D:5E".
			/// </summary>
			public string getPhysicalAddress()
			{
				return string.Join(":", Array.ConvertAll(PhysicalAddress, b => b.ToString("X2")));
			}
		}

		/// <summary>
		/// Adapters that are up and have an IPv4 address: Ethernet first, then wireless, then the
		/// others; the loopback adapter is left out.
		/// </summary>
		public static List<TNetworkAdapter> getNetworkAdapterSortedByInterfaceType()
		{
			List<TNetworkAdapter> result = new List<TNetworkAdapter>();
			foreach (NetworkInterface ni in NetworkInterface.GetAllNetworkInterfaces())
			{
				if (ni.OperationalStatus != OperationalStatus.Up || ni.NetworkInterfaceType == NetworkInterfaceType.Loopback)
				{
					continue;
				}
				foreach (UnicastIPAddressInformation ip in ni.GetIPProperties().UnicastAddresses)
				{
					if (ip.Address.AddressFamily == AddressFamily.InterNetwork)
					{
						result.Add(new TNetworkAdapter
						{
							Adaptername = ni.Id,
							Friendlyname = ni.Name,
							IPAddress = ip.Address.ToString(),
							PhysicalAddress = ni.GetPhysicalAddress().GetAddressBytes(),
							IfType = ni.NetworkInterfaceType
						});
						break;
					}
				}
			}
			result.Sort((a, b) => rank(a.IfType).CompareTo(rank(b.IfType)));
			return result;
		}

		private static int rank(NetworkInterfaceType type)
		{
			switch (type)
			{
				case NetworkInterfaceType.Ethernet:
					return 0;
				case NetworkInterfaceType.Wireless80211:
					return 1;
				default:
					return 2;
			}
		}

		public static bool ping(string IPAddressOrHostname)
		{
			return Network.ping(IPAddressOrHostname);
		}

		/// <summary>
		/// "00:1A:2B:3C:4D:5E", "00-1A-..." or "001A2B3C4D5E" to bytes; anything else gives an
		/// empty array.
		/// </summary>
		public static byte[] parsePhysicalAddress(string physicalAddress)
		{
			string hex = (physicalAddress ?? string.Empty).Replace(":", "").Replace("-", "");
			if (hex.Length % 2 != 0)
			{
				return new byte[0];
			}
			byte[] result = new byte[hex.Length / 2];
			for (int i = 0; i < result.Length; i++)
			{
				if (!byte.TryParse(hex.Substring(i * 2, 2), NumberStyles.HexNumber, CultureInfo.InvariantCulture, out result[i]))
				{
					return new byte[0];
				}
			}
			return result;
		}
	}
}
