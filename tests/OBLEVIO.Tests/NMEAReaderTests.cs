using System;
using System.Collections.Concurrent;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using OBLEVIO.NMEAReader;
using Xunit;

namespace OBLEVIO.Tests
{
    public class NMEAReaderTests
    {
        const string Rmc = "$GPRMC,123519,A,4807.038,N,01131.000,E,022.4,084.4,230394,003.1,W*6A\r\n";

        static string Collect(INMEAReader reader, Action send, BlockingCollection<byte[]> got)
        {
            send();
            StringBuilder sb = new StringBuilder();
            while (sb.Length < Rmc.Length && got.TryTake(out byte[] data, 5000))
                sb.Append(Encoding.ASCII.GetString(data));
            return sb.ToString();
        }

        [Fact]
        public void UdpListenerReceivesSentencesFromAPeer()
        {
            int port = 41000 + new Random().Next(1000);
            var got = new BlockingCollection<byte[]>();
            using (var reader = new UDPListener(port, "NMEA UDP"))
            {
                reader.OnDataArrival += (s, d) => got.Add(d);
                Assert.True(reader.Open());
                using (var peer = new UdpClient())
                {
                    byte[] b = Encoding.ASCII.GetBytes(Rmc);
                    Assert.Equal(Rmc, Collect(reader, () => peer.Send(b, b.Length, "127.0.0.1", port), got));
                }
            }
        }

        [Fact]
        public void ListenersGoOnListeningAfterASubscriberFails()
        {
            byte[] b = Encoding.ASCII.GetBytes(Rmc);
            int port = 42000 + new Random().Next(1000);
            var server = new TcpListener(IPAddress.Loopback, 0);
            server.Start();
            using (var udp = new UDPListener(port, "NMEA UDP"))
            using (var tcp = new TCPListener(IPAddress.Loopback, ((IPEndPoint)server.LocalEndpoint).Port, "NMEA TCP"))
            using (var udpPeer = new UdpClient())
            {
                Assert.True(udp.Open());
                Assert.True(tcp.Open());
                using (TcpClient tcpPeer = server.AcceptTcpClient())
                {
                    var cases = new (INMEAReader reader, Action send)[] { (udp, () => udpPeer.Send(b, b.Length, "127.0.0.1", port)), (tcp, () => tcpPeer.GetStream().Write(b, 0, b.Length)) };
                    foreach (var c in cases)
                    {
                        // the first data makes the subscriber throw; what comes next still arrives
                        var got = new BlockingCollection<byte[]>();
                        bool failed = false;
                        c.reader.OnDataArrival += (s, d) => { if (!failed) { failed = true; throw new InvalidOperationException("subscriber failed"); } got.Add(d); };
                        c.send();
                        Assert.True(SpinWait.SpinUntil(() => failed, 5000));
                        Assert.Equal(Rmc, Collect(c.reader, c.send, got));
                    }
                }
            }
            server.Stop();
        }

        [Fact]
        public void TcpListenerReceivesSentencesAndStopsWhenThePeerCloses()
        {
            var server = new TcpListener(IPAddress.Loopback, 0);
            server.Start();
            int port = ((IPEndPoint)server.LocalEndpoint).Port;
            var got = new BlockingCollection<byte[]>();
            using (var reader = new TCPListener(IPAddress.Loopback, port, "NMEA TCP"))
            {
                reader.OnDataArrival += (s, d) => got.Add(d);
                Assert.True(reader.Open());
                using (TcpClient peer = server.AcceptTcpClient())
                {
                    byte[] b = Encoding.ASCII.GetBytes(Rmc);
                    Assert.Equal(Rmc, Collect(reader, () => peer.GetStream().Write(b, 0, b.Length), got));
                }
                // the peer has closed: the listener hands on no empty data and no longer counts as open
                Thread.Sleep(500);
                Assert.False(got.TryTake(out byte[] _, 200));
                Assert.False(reader.IsOpen);
            }
            server.Stop();
        }

        [Fact]
        public void TcpListenerOpenedAnewClosesTheConnectionItReplacesAndReportsSilenceAgain()
        {
            var server = new TcpListener(IPAddress.Loopback, 0);
            server.Start();
            var timeouts = new SemaphoreSlim(0);
            using (var reader = new TCPListener(IPAddress.Loopback, ((IPEndPoint)server.LocalEndpoint).Port, "NMEA TCP"))
            {
                reader.OnTimeout += (s, e) => timeouts.Release();
                Assert.True(reader.Open());
                using (TcpClient peer = server.AcceptTcpClient())
                {
                    Assert.True(timeouts.Wait(7000), "no timeout");
                    // opened anew after the silence, as a reopen does: the connection it had is
                    // closed, and the new silence is reported as well
                    Assert.True(reader.Open());
                    peer.ReceiveTimeout = 2000;
                    Assert.Equal(0, peer.GetStream().Read(new byte[16], 0, 16));
                    using (server.AcceptTcpClient())
                    {
                        Assert.True(timeouts.Wait(7000), "no timeout after the reopen");
                    }
                }
            }
            server.Stop();
        }
    }
}
