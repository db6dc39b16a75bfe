/*
 * Exposes a single process-wide handler that implements INmeaThread by handing each call to one
 * NMEAListenerThread. The constructor subscribes to the thread's five events, and the handler
 * raises each of them again with the original sender, so callers can subscribe here without
 * touching the thread. Listener setup, start and stop, injected data, output ports and the flags
 * all pass straight through. Connection.getPosition reads UseInternalGPS through getInstance.
 */
using System;
using System.Collections.Generic;
using OBLEVIO.NMEAReader;
using System.IO;
using System.IO.Ports;
using System.Net;
using System.Net.Sockets;
using OBLEVIO.NMEA0183.AIS;

namespace OBLEVIO.NMEA0183
{
	public class NMEAThreadHandler : Interfaces.INmeaThread
	{
		/// <summary>
		/// The one listener thread that every call below is passed to. It is created together with
		/// the handler.
		/// </summary>
		public NMEAListenerThread nmeathread = new NMEAListenerThread();

		/// <summary>
		/// Keeping the instance in a nested class means it is built by that class's type
		/// initializer, which the runtime runs once and thread-safely. As a result, every
		/// getInstance call returns the same object.
		/// </summary>
		private static class Boss
		{
			internal static NMEAThreadHandler Instance = new NMEAThreadHandler();
		}

		#region constructor & destructor
		/// <summary>
		/// Protected, so outside code goes through getInstance. The event hookups here are made
		/// once, when the single instance is built.
		/// </summary>
		protected NMEAThreadHandler()
		{
			nmeathread.DataProcessed += nmeathread_DataProcessed;
			nmeathread.DataReceived += Handle_DataReceived;
			nmeathread.VPortRawDataReceived += Handle_NMEAVPortRawDataReceived;
			nmeathread.RawDataReceived += Handle_NMEARawDataReceived;

			nmeathread.AddInfo += Handle_AddInfo;
		}

		#endregion

		#region static getter
		/// <summary>
		/// in an own class for minimized incremention
		/// </summary>
		/// <returns></returns>
		public static NMEAThreadHandler getInstance()
		{
			return Boss.Instance;
		}

		/// <summary>
		/// Empty here. A subclass may override it, though getInstance always hands out the base
		/// NMEAThreadHandler.
		/// </summary>
		public virtual void  InitNMEAListeners()
		{
		}

		public List<INMEAReader> Listeners
		{
			get { return nmeathread.Listeners; }
		}

		public INMEAReader addSerialListener(int id, string portname, int baudrate, string comment, Boolean useDTR)
		{
			return nmeathread.addSerialPortListener(id, portname, baudrate, comment, useDTR);
		}

		public INMEAReader addTcpListener(int id, IPAddress ipaddress, int port, string comment)
		{
			return nmeathread.addTCPListener(id, ipaddress, port, comment);
		}

		public INMEAReader addUdpListener(int id, int port, string comment)
		{
			return nmeathread.addUDPListener(id, port, comment);
		}

		public List<INMEAReader> getListeners()
		{
			return nmeathread.Listeners;
		}

		public void setLogfile(BinaryWriter logfile)
		{
			// The writer is stored on the listener thread, and the handler keeps no reference of
			// its own.
			nmeathread._logfile = logfile;
		}

		public void StartThread(IntPtr appHandle)
		{
			nmeathread.StartThread(appHandle);
		}

		public void stopThread()
		{
			nmeathread.stopThread();
		}

		public Boolean hasFinished()
		{
			return nmeathread.hasFinished();
		}

		#endregion
		public void removeListener(INMEAReader reader)
		{
			nmeathread.removeListener(reader);
		}

		public Connection getNMEAConnection()
		{
			return nmeathread.NMEAConnection;
		}

		#region event handler
		/// <summary>
		/// informs the listeners to update
		/// </summary>
		/// <param name="o"></param>
		/// <param name="e"></param>
		public event NMEAListenerStringHandler DataReceived;
		/// <summary>
		/// Passes the thread's sender through rather than this handler, as do the other handlers
		/// below. The null check skips raising the event when nobody has subscribed.
		/// </summary>
		private void Handle_DataReceived(Object sender, NMEAListenerStringEventArgs e)
		{
			if (this.DataReceived != null)
			{
				this.DataReceived(sender, e);
			}
		}
		/// <summary>
		/// informs the listeners to update
		/// </summary>
		/// <param name="o"></param>
		/// <param name="e"></param>
		public event NMEAListenerHandler DataProcessed;
		private void nmeathread_DataProcessed(Object sender, NMEAListenerEventArgs e)
		{
			if (this.DataProcessed != null)
			{
				this.DataProcessed(sender, e);
			}
		}
		/// <summary>
		/// informs the listeners to update
		/// </summary>
		/// <param name="o"></param>
		/// <param name="e"></param>
		public event NMEAListenerDataHandler RawDataReceived;
		private void Handle_NMEARawDataReceived(Object sender, NMEAListenerDataEventArgs e)
		{
			if (this.RawDataReceived != null)
			{
				this.RawDataReceived(sender, e);
			}
		}
		/// <summary>
		/// informs the listeners to update
		/// </summary>
		/// <param name="o"></param>
		/// <param name="e"></param>
		public event NMEAListenerDataHandler VPortRawDataReceived;
		private void Handle_NMEAVPortRawDataReceived(Object sender, NMEAListenerDataEventArgs e)
		{
			if (this.VPortRawDataReceived != null)
			{
				this.VPortRawDataReceived(sender, e);
			}
		}

		/// <summary>
		/// informs the listeners to update
		/// </summary>
		/// <param name="o"></param>
		/// <param name="e"></param>
		public event StringEventHandler AddInfo;
		private void Handle_AddInfo(Object sender, StringEventArgs e)
		{
			if (this.AddInfo != null)
			{
				this.AddInfo(sender, e);
			}
		}

		/// <summary>
		/// returns the amount of bytes received
		/// </summary>
		/// <returns></returns>
		public Int64 getBytesReceived()
		{
			return nmeathread.getBytesReceived();
		}


		#endregion

		/// <summary>
		/// The debugger does not step into either inject overload, so stepping over a call goes
		/// straight past them.
		/// </summary>
		[System.Diagnostics.DebuggerHidden]
		public void inject(String data)
		{
			// Encoding.ASCII turns any character outside ASCII into '?', so injected text should
			// be plain ASCII.
			inject(System.Text.Encoding.ASCII.GetBytes(data));
		}

		[System.Diagnostics.DebuggerHidden]
		public void inject(Byte[] data)
		{
			this.nmeathread.inject(data);
		}

		public Boolean initVPort(String ComportName)
		{
			return this.nmeathread.initVPort(ComportName);
		}

		public Boolean initUdpWriter(int port)
		{
			return this.nmeathread.initUdpWriter(port);
		}

		public void closeUdpWriter()
		{
			this.nmeathread.closeUdpWriter();
		}

		public String getVPortName()
		{
			return this.nmeathread.getVPortName();
		}

		public String getUdpWriterName()
		{
			return this.nmeathread.getUdpWriterName();
		}

		public Boolean isListening()
		{
			return this.nmeathread.isListening();
		}

		public Boolean UseInternalGPS {
			get
			{
				// Connection.getPosition reads this flag on every call, so setting it switches the
				// position source between TCLOC and RMC/GLL/GGA at once.
				return nmeathread.UseInternalGPS;
			}
			set
			{
				nmeathread.UseInternalGPS = value;
			}
		}

		/// <summary>
		/// Both transfer flags are only stored on the listener thread, and this handler does not
		/// act on them itself.
		/// </summary>
		public Boolean AllowDataTransferToVirtualPort {
			get
			{
				return nmeathread.AllowDataTransferToVirtualPort;
			}
			set
			{
				nmeathread.AllowDataTransferToVirtualPort = value;
			}
		}

		public Boolean AllowDataTransferToSourcePort {
			get
			{
				return nmeathread.AllowDataTransferToSourcePort;
			}
			set
			{
				nmeathread.AllowDataTransferToSourcePort = value;
			}
		}
	} // end of class NMEAThreadHandler
} // end of root namespace OBLEVIO.NMEA0183
