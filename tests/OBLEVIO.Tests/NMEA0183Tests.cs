using System;
using System.Collections.Generic;
using System.Device.Location;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using OBLEVIO;
using OBLEVIO.NMEA0183;
using OBLEVIO.NMEA0183.AIS;
using OBLEVIO.NMEA0183.SOLROTOR;
using Xunit;

public class NmeaThreadFixture : IDisposable
{
	public readonly NMEAThreadHandler Handler = NMEAThreadHandler.getInstance();

	public NmeaThreadFixture()
	{
		Handler.StartThread(IntPtr.Zero);
	}

	public void Dispose()
	{
		Handler.stopThread();
	}
}

/// <summary>
/// Live NMEA 0183 and AIS data through the program's reader thread (NMEAThreadHandler).
/// </summary>
public class NMEA0183Tests : IClassFixture<NmeaThreadFixture>
{
	private readonly NMEAThreadHandler handler;
	private Connection conn => handler.getNMEAConnection();

	public NMEA0183Tests(NmeaThreadFixture fixture)
	{
		handler = fixture.Handler;
	}

	/// <summary>
	/// "$" + body + "*" + checksum + CRLF, the checksum computed here.
	/// </summary>
	private static string Nmea(string body)
	{
		int crc = 0;
		foreach (char c in body)
		{
			crc ^= c;
		}
		return "$" + body + "*" + crc.ToString("X2") + "\r\n";
	}

	private static string F(params object[] values)
	{
		return string.Join(" ", values.Select(v => v is double || v is float ? Math.Round(Convert.ToDouble(v), 3).ToString(CultureInfo.InvariantCulture) : Convert.ToString(v, CultureInfo.InvariantCulture)));
	}

	private NMEAListenerEventArgs Process(string sentence)
	{
		string line = sentence.Trim();
		var done = new TaskCompletionSource<NMEAListenerEventArgs>();
		NMEAListenerHandler h = (o, e) => { if (e.data != null && e.data.getRawdata() == line) done.TrySetResult(e); };
		handler.DataProcessed += h;
		try
		{
			handler.inject(sentence);
			Assert.True(done.Task.Wait(5000), "not processed: " + line);
			return done.Task.Result;
		}
		finally
		{
			handler.DataProcessed -= h;
		}
	}

	private static void WaitFor(Func<bool> condition)
	{
		for (int i = 0; i < 100 && !condition(); i++)
		{
			Thread.Sleep(50);
		}
	}

	[Fact]
	public void SentencesFromUdpAndTcpPeersReachTheConnection()
	{
		TrackInfoBase.ResetLastValidTrackInfo();
		handler.UseInternalGPS = false;
		var server = new TcpListener(IPAddress.Loopback, 0);
		server.Start();
		var probe = new UdpClient(0);
		var udpPort = ((IPEndPoint)probe.Client.LocalEndPoint).Port;
		probe.Close();
		var udp = handler.addUdpListener(91, udpPort, "test udp");
		var tcp = handler.addTcpListener(92, IPAddress.Loopback, ((IPEndPoint)server.LocalEndpoint).Port, "test tcp");
		TcpClient peer = server.AcceptTcpClient();
		var sender = new UdpClient();
		try
		{
			foreach (string s in new[] { "GPRMC,123519,A,4807.038,N,01131.000,E,022.4,084.4,230324,003.1,W", "IIVHW,,T,245.1,M,6.2,N,11.5,K", "IIVLW,1234.5,N,12.3,N", "SDDBT,12.3,f,4.25,M,2.0,F" })
			{
				byte[] b = Encoding.ASCII.GetBytes(Nmea(s));
				sender.Send(b, b.Length, new IPEndPoint(IPAddress.Loopback, udpPort));
			}
			NetworkStream stream = peer.GetStream();
			// One sentence comes in two pieces; the reader keeps the first until the line ends.
			string mtw = Nmea("IIMTW,16.5,C");
			byte[] part = Encoding.ASCII.GetBytes(mtw.Substring(0, 8));
			stream.Write(part, 0, part.Length);
			Thread.Sleep(200);
			string rest = mtw.Substring(8) + Nmea("IIXDR,P,1.0152,B,Barometer,C,23.5,C,AirTemp") + Nmea("IIMWV,045,R,10.0,N,A") + Nmea("IIMWV,270,T,15.0,N,A");
			byte[] b2 = Encoding.ASCII.GetBytes(rest);
			stream.Write(b2, 0, b2.Length);

			WaitFor(() => conn.getWindTrue().HasValue && conn.getWassertiefe() == 4.25 && conn.getGroundSpeed() == 22.4);
			Assert.Equal(2887.038f, conn.getPosition().Value.X);
			Assert.Equal(691f, conn.getPosition().Value.Y);
			Assert.Equal(22.4, conn.getGroundSpeed());
			Assert.Equal(84, conn.getGroundCourse());
			Assert.Equal(6.2, conn.getWaterSpeed());
			Assert.Equal(245, conn.getMagneticCourse());
			Assert.Equal(1234.5, conn.getSumlog());
			Assert.Equal(12.3, conn.getTriplog());
			Assert.Equal(4.25, conn.getWassertiefe());
			Assert.Equal(16.5, conn.getWassertemperatur());
			Assert.Equal(1015.2, Math.Round(conn.getLuftdruck().Value, 3));
			Assert.Equal(23.5, conn.getLufttemperatur());
			Assert.Equal(new TWind(10.0, 45), conn.getWindRelativ());
			Assert.Equal(new TWind(15.0, 270), conn.getWindTrue());
			Assert.True(handler.isListening());
		}
		finally
		{
			handler.removeListener(udp);
			handler.removeListener(tcp);
			peer.Close();
			sender.Close();
			server.Stop();
		}
	}

	private class ShortLivedMTW : C_MTW
	{
		public ShortLivedMTW()
		{
			NMEA_Timeout = 1;
		}
	}

	[Fact]
	public void ReadingsGoStaleAfterTheTimeout()
	{
		var mtw = new ShortLivedMTW();
		mtw.add(new TMTW(Nmea("IIMTW,18.5,C")));
		Assert.Equal(18.5, mtw.getLastWaterTemperature());
		Thread.Sleep(1100);
		Assert.Null(mtw.getLastWaterTemperature());
		// The program's stores keep a reading for 30 seconds.
		Assert.Equal(30, typeof(TrackInfoBase).GetField("NMEA_Timeout", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(new C_MTW()));
	}

	[Fact]
	public void InternalGpsPositionComesFromTcloc()
	{
		TrackInfoBase.ResetLastValidTrackInfo();
		try
		{
			handler.UseInternalGPS = false;
			Process(Nmea("GPRMC,123520,A,4807.038,N,01131.000,E,022.4,084.4,230324,003.1,W"));
			Process(Nmea("TCLOC,4807.040,N,01131.000,E,5.5,90,10"));
			Assert.Equal(2887.038f, conn.getPosition().Value.X);
			handler.UseInternalGPS = true;
			Assert.Equal(2887.040f, conn.getPosition().Value.X);
		}
		finally
		{
			handler.UseInternalGPS = false;
		}
	}

	public static IEnumerable<object[]> Sentences()
	{
		object[] Row(string body, eNMEADataType type, Func<AbstractNMEAData, string> value, string expected) => new object[] { body, type, value, expected };
		yield return Row("GPRMC,123519,A,4807.038,N,01131.000,E,022.4,084.4,230324,003.1,W", eNMEADataType.RMC, d => { var r = (TRMC)d; return F(r.Position.Value.getLatitude(), r.SoG, r.CoG, r.UTCTime.Value.ToString("yyyyMMddHHmmss")); }, "2887.038 22.4 84 20240323123519");
		yield return Row("GPRMC,123519,V,4807.038,N,01131.000,E,022.4,084.4,230324,003.1,W", eNMEADataType.RMC, d => F(((TRMC)d).isValid()), "False");
		yield return Row("GPGGA,123519,4807.038,N,01131.000,E,1,08,0.9,545.4,M,46.9,M,,", eNMEADataType.GGA, d => { var g = (TGGA)d; return F(g.Position.getLatitude(), g.Position.getLongitude(), g.UTCTime.Value.ToString("HHmmss")); }, "2887.038 691 123519");
		yield return Row("GPGLL,4916.45,N,12311.12,W,225444,A", eNMEADataType.GLL, d => { var g = (TGLL)d; return F(g.Position.getLatitude(), g.Position.getLongitude(), g.isValid()); }, "2956.45 -7391.12 True");
		yield return Row("GPGLL,4916.45,N,12311.12,W,225444,V", eNMEADataType.GLL, d => F(((TGLL)d).isValid()), "False");
		yield return Row("IIVLW,1234.5,N,12.3,N", eNMEADataType.VLW, d => F(((TVLW)d).Sumlog, ((TVLW)d).Triplog), "1234.5 12.3");
		yield return Row("IIMTW,18.5,C", eNMEADataType.MTW, d => F(((TMTW)d).WaterTemperature), "18.5");
		yield return Row("GPZDA,201530.00,04,07,2002,00,00", eNMEADataType.ZDA, d => ((TZDA)d).UTCTime.Value.ToString("yyyyMMddHHmmss"), "20020704201530");
		yield return Row("GPVTG,054.7,T,034.4,M,005.5,N,010.2,K", eNMEADataType.VTG, d => F(((TVTG)d).GroundCourse, ((TVTG)d).MagneticCourse, ((TVTG)d).SoG), "54 34 5.5");
		yield return Row("IIVHW,,T,245.1,M,6.2,N,11.5,K", eNMEADataType.VHW, d => F(((TVHW)d).MagneticCourse, ((TVHW)d).WaterSpeed), "245 6.2");
		yield return Row("IIMWV,045,R,10.0,M,A", eNMEADataType.MWV, d => F(((TMWV)d).WindCourseRelativ, ((TMWV)d).WindSpeedRelativ, ((TMWV)d).WindSpeedTrue), "45 19.438 ");
		yield return Row("IIMWV,270,T,15.0,N,V", eNMEADataType.MWV, d => F(((TMWV)d).WindCourseTrue, ((TMWV)d).WindSpeedTrue), " ");
		yield return Row("IIVWR,030,L,10.0,N,5.1,M,18.5,K", eNMEADataType.VWR, d => F(((TVWR)d).WindCourseRelativ, ((TVWR)d).WindSpeedRelativ), "330 9.989");
		yield return Row("IIVWR,030,R,10.0,N,,M,,K", eNMEADataType.VWR, d => F(((TVWR)d).WindCourseRelativ, ((TVWR)d).WindSpeedRelativ), "30 10");
		yield return Row("IIMTA,21.5,C", eNMEADataType.MTA, d => F(((TMTA)d).Lufttemperatur), "21.5");
		yield return Row("IIMMB,29.9,I,1.0130,B", eNMEADataType.MMB, d => F(((TMMB)d).Luftdruck), "1013");
		yield return Row("SDDBK,12.3,f,3.7,M,2.0,F", eNMEADataType.DBK, d => F(((TDBK)d).DepthKeel), "3.7");
		yield return Row("SDDBS,12.3,f,,M,2.0,F", eNMEADataType.DBS, d => F(((TDBS)d).DepthSurface), "3.749");
		yield return Row("SDDBT,12.3,f,3.75,M,2.0,F", eNMEADataType.DBT, d => F(((TDBT)d).DepthTransducer), "3.75");
		yield return Row("SDDPT,3.6,0.5", eNMEADataType.DPT, d => F(((TDPT)d).DepthTransducerMeter, ((TDPT)d).OffsetMeter), "3.6 0.5");
		yield return Row("IIMDA,29.9,I,1.013,B,18.5,C,14.2,C", eNMEADataType.MDA, d => F(((TMDA)d).Luftdruck, ((TMDA)d).Lufttemperatur, ((TMDA)d).Wassertemperatur), "1013 18.5 14.2");
		yield return Row("IIXDR,P,101320,P,Barometer,C,19.5,C,AirTemp", eNMEADataType.XDR, d => F(((TXDR)d).AirPressure, ((TXDR)d).AirTemperature), "1013.2 19.5");
		yield return Row("RATLL,01,5430.000,N,01030.000,E,BUOY1,123456,T,", eNMEADataType.TLL, d => { var v = ((TTLL)d).Value; return F(v.TargetNumber, v.TargetName, v.TargetState, v.Position.Value.X); }, "1 BUOY1 tracking 3270");
		yield return Row("RATTM,02,1.5,45.0,T,10.0,270.0,T,0.5,10.0,K,SHIP2,Q,,123456,A", eNMEADataType.TTM, d => { var v = ((TTTM)d).Value; return F(v.TargetNumber, v.TargetName, v.TargetState, v.Speed, v.Direction); }, "2 SHIP2 query 5.4 270");
		yield return Row("TCLOC,5430.0000,N,01030.0000,E,5.5,90,10", eNMEADataType.TCLOC, d => { var t = (TTCLOC)d; return F(t.Position.Value.getLatitude(), t.Position.Value.getLongitude(), t.SoG, t.CoG, t.Accuracy); }, "3270 630 5.5 90 10");
		yield return Row("PINCON,C", eNMEADataType.PINCON, d => F(((TPINCON)d).connectionState), "True");
		yield return Row("PINMID,211000001,MARK1,aGVsbG8=", eNMEADataType.PINMID, d => F(((TPINMID)d).MMSI, ((TPINMID)d).MarkID, ((TPINMID)d).Comment), "211000001 MARK1 hello");
		yield return Row("PINMIS,211000001,R", eNMEADataType.PINMIS, d => F(((TPINMIS)d).MMSI, ((TPINMIS)d).state), "211000001 Rejected");
		yield return Row("GPGSV,3,1,11,03,03,111,00", eNMEADataType.unknown, d => d.GetType().Name, "TUnknownData");
	}

	[Theory]
	[MemberData(nameof(Sentences))]
	public void EachSentenceTypeIsParsed(string body, eNMEADataType type, Func<AbstractNMEAData, string> value, string expected)
	{
		string sentence = Nmea(body);
		Assert.Equal(type, NMEAListenerThread.getNMEADataType(sentence));
		NMEAListenerEventArgs e = Process(sentence);
		Assert.Equal(type, e.dataType);
		Assert.Equal(expected, value(e.data));
	}

	[Fact]
	public void SentencesWithoutStartOrWithWrongChecksumAreInvalid()
	{
		Assert.Equal(eNMEADataType.invalid, NMEAListenerThread.getNMEADataType("$IIMTW,99.0,C*00"));
		Assert.Equal(eNMEADataType.invalid, NMEAListenerThread.getNMEADataType("IIMTW,99.0,C"));
		Assert.Equal(eNMEADataType.MTW, NMEAListenerThread.getNMEADataType("$IIMTW,99.0,C"));
		var received = new List<NMEAListenerStringEventArgs>();
		NMEAListenerStringHandler h = (o, e) => { lock (received) received.Add(e); };
		handler.DataReceived += h;
		try
		{
			handler.inject("$IIMTW,99.0,C*00\r\n");
			Process(Nmea("IIMTW,18.0,C"));
		}
		finally
		{
			handler.DataReceived -= h;
		}
		Assert.Contains(received, e => e.dataType == eNMEADataType.invalid && e.data == "$IIMTW,99.0,C*00");
		Assert.Equal(18.0, conn.getWassertemperatur());
	}

	public static IEnumerable<object[]> AisMessages()
	{
		object[] Row(string[] sentences, uint mmsi, Func<AbstractAISData, string> value, string expected) => new object[] { sentences, mmsi, value, expected };
		yield return Row(new[] { "!AIVDM,1,1,,A,139>Jh@01sPh4;0O;nH3Q2lt0000,0*2E" }, 211000001, d => { var m = (AisMessageType1)d; return F(m.Speed, m.Latitude, m.Longitude, m.Course, m.Heading); }, "12.3 3270 630 90 90");
		yield return Row(new[] { "!AIVDM,1,1,,A,239>JhP01sPh4;0O;nH3Q2lt0000,0*3D" }, 211000002, d => F(d.GetType().Name, ((AisMessageType1)d).Latitude), "AisMessageType2 3270");
		yield return Row(new[] { "!AIVDM,1,1,,A,339>Jhh01sPh4;0O;nH3Q2lt0000,0*04" }, 211000003, d => F(d.GetType().Name, ((AisMessageType1)d).Longitude), "AisMessageType3 630");
		yield return Row(new[] { "!AIVDM,1,1,,A,402<HHAvQPdN0Ph4;0O;nH100000,0*54" }, 2300001, d => { var m = (AisMessageType4)d; return F(m.Year, m.Month, m.Day, m.Hour, m.Minute, m.Latitude); }, "2024 6 1 12 30 3270");
		yield return Row(new[] { "!AIVDM,2,1,3,A,539>Ji@29E44@77;?@0dtLLF380000000000,0*53", "!AIVDM,2,2,3,A,000T1@5225Q8?6@@DR5Dp<@000000000000,2*09" }, 211000005, d => { var m = (AisMessageType5)d; return F(m.IMO, m.CallSign, m.VesselName, m.Shiptype, m.ETA_Month, m.ETA_Day, m.Draught, m.Destination); }, "9000001 DA1234 KOGGE 2 Sailing 6 2 2.5 AARHUS 1");
		// Part 1 of an earlier message with the same id was lost; its part 2 must not join the next message.
		yield return Row(new[] { "!AIVDM,2,2,8,A,000T1@5225Q8?6BjAC00000000000000000,2*73", "!AIVDM,2,1,8,A,539>JiP29E44@77;?@0dtLLF380000000000,0*48", "!AIVDM,2,2,8,A,000T1@5225Q8?6@@DR5Dp<@000000000000,2*02" }, 211000006, d => { var m = (AisMessageType5)d; return F(m.VesselName, m.Destination); }, "KOGGE 2 AARHUS 1");
		yield return Row(new[] { "!AIVDM,1,1,,A,91anqjA;1T0h4;0O;nH722P00000,0*47" }, 111000009, d => { var m = (AisMessageType9)d; return F(m.Altitude, m.Speed, m.Course, m.Latitude); }, "300 100 180 3270");
		yield return Row(new[] { "!AIVDM,1,1,,A,B39>JlP0=h<12h7juV2`kwb00000,0*76" }, 211000018, d => { var m = (AisMessageType18)d; return F(m.Speed, m.Course, m.Longitude); }, "5.5 270 630");
		yield return Row(new[] { "!AIVDM,1,1,,A,C39>Jlh0:0<12h7juV0L8FRP6H2VW040000000000000BPD2PPRP,0*13" }, 211000019, d => { var m = (AisMessageType19)d; return F(m.Speed, m.Course, m.VesselName, m.Shiptype); }, "4 45 CLASS B Pleasure_craft");
		yield return Row(new[] { "!AIVDM,1,1,,A,E>j9Ui@Q:Wdh77a:40000000000@H25P?Us<000003v000,4*16" }, 992110021, d => { var m = (AisMessageType21)d; return F(m.AidType, m.Name, m.Latitude, m.PositionFixType); }, "1 BUOY NORTH 3270 Surveyed");
		yield return Row(new[] { "!AIVDM,1,1,,A,H39>Jn1<4Thu:3L0000000000000,0*7B" }, 211000024, d => { var m = (AisMessageType24)d; return F(m.PartNumber, m.VesselName); }, "0 SAILOR 7");
		yield return Row(new[] { "!AIVDM,1,1,,A,H39>Jn4T123430q4HIJ0000h4210,0*78" }, 211000024, d => { var m = (AisMessageType24)d; return F(m.PartNumber, m.Shiptype, m.VendorId, m.Serial, m.CallSign, m.DimensionToBow); }, "1 Sailing ABC 12345 DXYZ 6");
	}

	[Theory]
	[MemberData(nameof(AisMessages))]
	public void AisMessagesAreMergedAndDecoded(string[] sentences, uint mmsi, Func<AbstractAISData, string> value, string expected)
	{
		var done = new TaskCompletionSource<string>();
		AisListenerHandler h = (o, e) => { if (e.ais.MMSI == mmsi) done.TrySetResult(value(e.ais.getAisMessage())); };
		conn.ForeignAisDataReceived += h;
		try
		{
			foreach (string s in sentences)
			{
				Assert.Equal(eNMEADataType.PAIS, NMEAListenerThread.getNMEADataType(s));
				handler.inject(s + "\r\n");
			}
			Assert.True(done.Task.Wait(5000), "no message for " + mmsi);
			Assert.Equal(expected, done.Task.Result);
		}
		finally
		{
			conn.ForeignAisDataReceived -= h;
		}
	}

	[Fact]
	public void AisBasicDataJoinsBothPartsOfType24AndOwnDataComesAsAivdo()
	{
		var own = new TaskCompletionSource<uint>();
		AisListenerHandler h = (o, e) => own.TrySetResult(e.ais.MMSI);
		conn.OwnAisDataReceived += h;
		try
		{
			handler.inject("!AIVDM,1,1,,A,H39>Jn1<4Thu8000000000000000,0*06\r\n!AIVDM,1,1,,A,H39>Jn4T123430q4HIJ0000h4210,0*78\r\n");
			handler.inject("!AIVDO,1,1,,A,13:;Lwh01sPh4;0O;nH3Q2lt0000,0*1B\r\n");
			Assert.True(own.Task.Wait(5000));
			Assert.Equal(211999999u, own.Task.Result);
			WaitFor(() => conn.AIVDM.getBasicDataForMMSI(211000024)?.CallSign == "DXYZ");
			AisBasicEntry entry = conn.AIVDM.getBasicDataForMMSI(211000024);
			Assert.Equal("SAILOR DXYZ Sailing", F(entry.Vessel, entry.CallSign, entry.Shiptype));
		}
		finally
		{
			conn.OwnAisDataReceived -= h;
		}
	}

	[Fact]
	public void TllAndTtmMakeTargets()
	{
		var events = new List<string>();
		TargetEventHandler added = (o, e) => { lock (events) events.Add(F("added", e.target.Number, e.target.Position?.X, e.target.Speed)); };
		TargetEventHandler updated = (o, e) => { lock (events) events.Add(F("updated", e.target.Number, e.target.Position?.X, e.target.Speed, e.target.Direction)); };
		conn.TargetAdded += added;
		conn.TargetUpdated += updated;
		try
		{
			Process(Nmea("RATLL,07,5430.000,N,01030.000,E,BUOY7,123456,T,"));
			Process(Nmea("RATLL,07,5430.000,N,01030.000,E,BUOY7,123457,T,"));
			Process(Nmea("RATTM,07,1.5,45.0,T,6.0,180.0,T,0.5,10.0,N,BUOY7,T,,123458,A"));
		}
		finally
		{
			conn.TargetAdded -= added;
			conn.TargetUpdated -= updated;
		}
		Assert.Equal(new[] { "added 7 3270 ", "updated 7 3270 6 180" }, events);
	}

	[Fact]
	public void SolrotorMissionGetsItsPositionFromAis()
	{
		var mgr = SolrotorMissionManager.getInstance();
		var events = new List<string>();
		var addedOrUpdated = new SemaphoreSlim(0);
		MissionAddedEventHandler added = (o, e) => { if (e.Mission.getMMSI() == 211000077) { lock (events) events.Add(F("added", e.Mission.getMarkID(), e.Mission.getComment(), e.Mission.getPosition().Value.getLatitude(), e.DataType == eNMEADataType.VDM)); addedOrUpdated.Release(); } };
		MissionUpdatedEventHandler updated = (o, e) => { if (e.Mission.getMMSI() == 211000077) { lock (events) events.Add(F("updated", e.Mission.getMarkID(), e.DataType)); addedOrUpdated.Release(); } };
		StringEventHandler info = (o, e) => { lock (events) events.Add(e.Value); };
		mgr.OnMissionAdded += added;
		mgr.OnMissionUpdated += updated;
		mgr.OnInfo += info;
		try
		{
			Process(TPINMID.Create("211000077", "MARK7", "Mann über Bord"));
			string payload = new AisMessageType1(211000077, 3270, 630, 4.5, 90).ToString();
			handler.inject(AIVDM.Create(payload));
			Assert.True(addedOrUpdated.Wait(5000));
			Process(TPINMID.Create("211000077", "MARK8", "Mann über Bord"));
			Assert.True(addedOrUpdated.Wait(5000));
		}
		finally
		{
			mgr.OnMissionAdded -= added;
			mgr.OnMissionUpdated -= updated;
			mgr.OnInfo -= info;
			mgr.removeMission(211000077);
		}
		Assert.Contains("mission is invalid (invalid position)", events);
		Assert.Contains("added MARK7 Mann über Bord 3270 True", events);
		Assert.Contains("updated MARK8 PINMID", events);
	}

	[Fact]
	public void SentenceBuildersWriteValidSentences()
	{
		Assert.Equal(Nmea("PINCON,S"), TPINCON.CreateStartConnection());
		Assert.Equal(Nmea("PINCON,E"), TPINCON.CreateEndConnection());
		Assert.Equal(Nmea("PINMIS,211000001,F"), TPINMIS.Create("211000001", 'F'));
		Assert.Equal(Nmea("PINMID,211000001,M1,aGk=").Trim(), TPINMID.Create("211000001", "M1", "hi").Trim());

		string payload5 = new AisMessageType5(211000055, "DFGH", "NORDWIND", "HELGOLAND").ToString();
		var m5 = (AisMessageType5)new AIVDM(AIVDM.Create(payload5)).getAisMessage();
		Assert.Equal("211000055 DFGH NORDWIND HELGOLAND", F(m5.MMSI, m5.CallSign, m5.VesselName, m5.Destination));
		string aivdo = new AIVDO("").create(new AisMessageType1(211000001, -3270.5, 630.25, 12.3, 90).ToString());
		Assert.Equal(eNMEADataType.VDO, NMEAListenerThread.getNMEADataType(aivdo));
		var m1 = (AisMessageType1)new AIVDO(aivdo).getAisMessage();
		Assert.Equal("-3270.5 630.25 12.3 90", F(m1.Latitude, m1.Longitude, m1.Speed, m1.Course));

		var geo = new GeoCoordinate(54.5, -10.25, 10, 5 / 1.943844492, 90);
		var tcloc = new TTCLOC(Geolocation.createTCLOC(geo));
		Assert.Equal(eNMEADataType.TCLOC, NMEAListenerThread.getNMEADataType(tcloc.getRawdata()));
		Assert.Equal("3270 -615 5 90 10", F(tcloc.Position.Value.getLatitude(), tcloc.Position.Value.getLongitude(), tcloc.SoG, tcloc.CoG, tcloc.Accuracy));
		var rmc = new TRMC(Geolocation.createRMC(geo));
		Assert.Equal(eNMEADataType.RMC, NMEAListenerThread.getNMEADataType(rmc.getRawdata()));
		Assert.Equal("True 3270 -615 5", F(rmc.isValid(), rmc.Position.Value.getLatitude(), rmc.Position.Value.getLongitude(), rmc.SoG));
	}

	[Fact]
	public void DecodedAisReportsEncodeBack()
	{
		string payload3 = "339>Jhh01sPh4;0O;nH3Q2lt0000";
		Assert.Equal(payload3, new AIVDM(AIVDM.Create(payload3)).getAisMessage().ToString());

		var m5 = (AisMessageType5)new AIVDM(AIVDM.Create("539>Jih29E44@77;?@0dtLLF380000000000000T1@5225Q8?5h@DR5Dp<@000000000000")).getAisMessage();
		var again = (AisMessageType5)new AIVDM(AIVDM.Create(m5.ToString())).getAisMessage();
		Assert.Equal("2.3 2.3", F(m5.Draught, again.Draught));
	}

	[Fact]
	public void ReceivedDataGoesToTheLogFileAndTheUdpWriter()
	{
		var log = new MemoryStream();
		var receiver = new UdpClient(new IPEndPoint(IPAddress.Loopback, 0));
		receiver.Client.ReceiveTimeout = 5000;
		try
		{
			handler.setLogfile(new BinaryWriter(log));
			Assert.True(handler.initUdpWriter(((IPEndPoint)receiver.Client.LocalEndPoint).Port));
			long before = handler.getBytesReceived();
			string s = Nmea("IIMTW,17.0,C");
			Process(s);
			var from = new IPEndPoint(IPAddress.Any, 0);
			Assert.Equal(s, Encoding.ASCII.GetString(receiver.Receive(ref from)));
			Assert.Equal(s, Encoding.ASCII.GetString(log.ToArray()));
			Assert.Equal(before + s.Length, handler.getBytesReceived());
		}
		finally
		{
			handler.setLogfile(null);
			handler.closeUdpWriter();
			receiver.Close();
		}
	}
}
