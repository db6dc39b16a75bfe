// Stand-in for the display's screen-mirror protocol (the plotter's own remote protocol, a device
// protocol that can't be had): it never connects, so the display is shown and steered without
// mirroring; touches and keys go nowhere. Built into 030 (OBLEVIO.GoFreeLibrary).
using System;

namespace OBLEVIO.GoFreeLibrary
{
	public class MirrorProtocol
	{
		public enum eTouchType
		{
			Down,
			Move,
			Up,
			Cancel
		}

		/// <summary>
		/// Input key codes: 74 and 78 are the keypad minus and plus.
		/// </summary>
		public enum eKeyType
		{
			KEY_ESC = 1,
			KEY_F1 = 59,
			KEY_F2 = 60,
			KEY_KPMINUS = 74,
			KEY_KPPLUS = 78
		}

		public enum eKeyEventType
		{
			KEY_RELEASED = 0,
			KEY_PRESSED = 1
		}

		private readonly string _ip;
		private readonly int _port;

		public event StringEventHandler AddInfo;
		public event MirrorConnectionStateChangedEventHandler MirrorConnectionStatusChanged;

		public MirrorProtocol(string ip, int port, byte[] macAddressData)
		{
			_ip = ip;
			_port = port;
		}

		public float ScreenWidth
		{
			get { return 0; }
		}

		public float ScreenHeight
		{
			get { return 0; }
		}

		public bool isAuthenticated
		{
			get { return false; }
		}

		public void Open()
		{
			AddInfo?.Invoke(this, new StringEventArgs($"MirrorProtocol.Open(): screen mirroring of {_ip}:{_port} is not available"));
		}

		public void Close()
		{
		}

		public bool isConnected()
		{
			return false;
		}

		public void sendTouchAtPointX(int x, int y, eTouchType type, int count)
		{
		}

		public void SendKey(eKeyType key, eKeyEventType keyEvent)
		{
		}

		/// <summary>Key and key event by their numbers, as the MFD window passes them.</summary>
		public void SendKey(int key, int keyEvent)
		{
			SendKey((eKeyType)key, (eKeyEventType)keyEvent);
		}
	}
}
