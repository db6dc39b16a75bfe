using System;
using System.Collections.Generic;
using SuperSocket.ClientEngine;
using WebSocket4Net;

namespace OBLEVIO.GoFreeLibrary
{
	public delegate void SearchCompletedHandler(object sender, GoFreeSearchResultEventArgs e);

	public delegate void MirrorConnectionStateChangedEventHandler(object sender, MirrorConnectionStateChangedEventArgs e);

	public delegate void JsonMessageReceivedHandler(object sender, MessageReceivedEventArgs e);

	public delegate void JsonDataReceivedHandler(object sender, DataReceivedEventArgs e);

	public delegate void JsonErrorHandler(object sender, ErrorEventArgs e);

	/// <summary>
	/// The displays a search found.
	/// </summary>
	public class GoFreeSearchResultEventArgs : EventArgs
	{
		public readonly List<MFD> FoundDevices;

		public GoFreeSearchResultEventArgs(List<MFD> foundDevices)
		{
			FoundDevices = foundDevices;
		}
	}
}
