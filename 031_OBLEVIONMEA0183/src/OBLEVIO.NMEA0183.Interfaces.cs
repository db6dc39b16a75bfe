/*
 * Declares, nested inside an otherwise empty class, the contract that NMEAThreadHandler
 * implements. It covers access to the Connection, adding and removing serial, TCP and UDP
 * listeners, starting and stopping the listener thread, injecting text, forwarding to a virtual
 * port or a UDP writer, and the events and flags around them.
 */
using System;
using System.Collections.Generic;
using System.IO;

namespace OBLEVIO.NMEA0183
{
    public class Interfaces
    {
        public Interfaces()
        {
        }

        #region INmeaThread Interface
        public interface INmeaThread
        {
            Connection getNMEAConnection();
            Boolean hasFinished();
            List<NMEAReader.INMEAReader> getListeners();
            void setLogfile(BinaryWriter logfile);
            void StartThread(IntPtr appHandle);
            void stopThread();
            void InitNMEAListeners();
            /// <summary>
            /// Only the string form is part of the contract, while NMEAThreadHandler also offers a
            /// byte-array overload.
            /// </summary>
            void inject(String data);
            void removeListener(NMEAReader.INMEAReader reader);
            NMEAReader.INMEAReader addSerialListener(int id, string portname, int baudrate, string comment, bool useDTR);
            NMEAReader.INMEAReader addTcpListener(int id, System.Net.IPAddress ipaddress, int port, string comment);
            NMEAReader.INMEAReader addUdpListener(int id, int port, string comment);
            event NMEAListenerStringHandler DataReceived;
            event NMEAListenerHandler DataProcessed;
            event NMEAListenerDataHandler RawDataReceived;
            event NMEAListenerDataHandler VPortRawDataReceived;
            event StringEventHandler AddInfo;
            Int64 getBytesReceived();
            Boolean initVPort(String ComportName);
            Boolean initUdpWriter(int port);
            void closeUdpWriter();
            String getVPortName();
            String getUdpWriterName();
            Boolean isListening();
            /// <summary>
            /// Connection.getPosition reads this flag through the handler instance to choose its
            /// position source.
            /// </summary>
            Boolean UseInternalGPS { get; set; }
            Boolean AllowDataTransferToVirtualPort { get; set; }
            Boolean AllowDataTransferToSourcePort { get; set; }
        }
        #endregion
    } // end of class Interfaces
} // end of namespace OBLEVIO.NMEA0183
