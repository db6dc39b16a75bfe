/*
 * Event data carrying one connection status, passed up from a display's mirror stream through MFD
 * and GoFree.
 */
using System;

namespace OBLEVIO.GoFreeLibrary
{
	public class MirrorConnectionStateChangedEventArgs : EventArgs
	{
		public readonly EventDrivenTCPClient.ConnectionStatus State;

		public MirrorConnectionStateChangedEventArgs(EventDrivenTCPClient.ConnectionStatus state)
		{
			State = state;
		}
	}
}
