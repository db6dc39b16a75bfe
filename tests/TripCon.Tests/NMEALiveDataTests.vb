Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' TripCon started once with a UDP NMEA source on 127.0.0.1 stored in its database (as the source
''' dialog stores it); a peer sends the instruments' sentences to it.
''' </summary>
Public Class NMEAFixture
    Implements IDisposable

    Public ReadOnly TC As New TripConHarness()
    Public ReadOnly Port As Integer = FreeUdpPort()

    Public Sub New()
        Dim dbc As New OBLEVIO.DBConnector.DatabaseConnectorBase(TC.Database)
        dbc.NmeaUdpConnections.Insert(Port)
        dbc.CloseConnection()
        TC.Start()
    End Sub

    Public Shared Function FreeUdpPort() As Integer
        Using u As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Return CType(u.Client.LocalEndPoint, IPEndPoint).Port
        End Using
    End Function

    ''' <summary>A sentence with its checksum.</summary>
    Public Shared Function Sentence(Body As String) As String
        Dim cs As Integer = 0
        For Each c As Char In Body
            cs = cs Xor AscW(c)
        Next
        Return String.Format("${0}*{1:X2}", Body, cs)
    End Function

    ''' <summary>Sends the sentences to the source's port until the condition, read on TripCon's thread, holds.</summary>
    Public Function SendUntil(Sentences As IEnumerable(Of String), Condition As Func(Of Boolean), Optional Seconds As Integer = 20) As Boolean
        Dim data As Byte() = Text.Encoding.ASCII.GetBytes(String.Join(vbCrLf, Sentences) & vbCrLf)
        Using u As New UdpClient()
            Dim until As Date = Now.AddSeconds(Seconds)
            While Now < until
                u.Send(data, data.Length, New IPEndPoint(IPAddress.Loopback, Port))
                Thread.Sleep(300)
                If TC.Run(Condition) Then Return True
            End While
        End Using
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        TC.Dispose()
    End Sub
End Class

''' <summary>
''' 038 TripCon NMEA (issue 12): sources, live values on the console, autolog, track log.
''' </summary>
<Collection("CommonAppData")>
Public Class NMEALiveDataTests
    Implements IClassFixture(Of NMEAFixture)

    Private ReadOnly F As NMEAFixture
    Private ReadOnly TC As TripConHarness

    Public Sub New(Fixture As NMEAFixture)
        F = Fixture
        TC = Fixture.TC
    End Sub

    ''' <summary>A button of the System tab, clicked as the user does: the tab first.</summary>
    Private Sub ClickOnSystemTab(Name As String)
        TC.Run(Sub() TC.Main.TabControl1.SelectedTab = TC.Main.tab_Configuration)
        TC.Click(Name)
    End Sub

    Private Shared Function Instruments() As String()
        Dim utc As Date = Date.UtcNow
        Return {NMEAFixture.Sentence(String.Format("GPRMC,{0:HHmmss},A,5430.000,N,01015.000,E,6.5,123.0,{0:ddMMyy},,,A", utc)),
                NMEAFixture.Sentence("VWVHW,,T,,M,5.2,N,9.6,K"),
                NMEAFixture.Sentence("WIMWV,045,R,12.0,N,A"),
                NMEAFixture.Sentence("SDDBT,32.8,f,10.0,M,5.5,F"),
                NMEAFixture.Sentence("YXMTW,17.0,C"),
                NMEAFixture.Sentence("WIXDR,P,1.0160,B,BARO,C,21.0,C,AIRTEMP")}
    End Function

    <Fact>
    Public Sub StoredSourceListensFromStartAndEachTickFillsTheConsole()
        Dim listener = TC.Run(Function() TripCon.NMEA_Stuff.nmea.getListeners().OfType(Of OBLEVIO.NMEAReader.UDPListener).ToList())
        Assert.Single(listener)
        Assert.True(listener(0).IsOpen)

        Dim clive = TC.Main.clive
        Assert.True(F.SendUntil(Instruments(), Function() clive.ILWassertemperatur.Value.HasValue AndAlso clive.ILLatitude.Value.HasValue))
        TC.Run(Sub()
                   Assert.Equal(54.5 * 60, clive.ILLatitude.Value.Value, 1)
                   Assert.Equal(10.25 * 60, clive.ILLongitude.Value.Value, 1)
                   Assert.Equal(6.5, clive.ILSpeed.Value.Value, 1)
                   Assert.Equal(17.0, clive.ILWassertemperatur.Value.Value, 1)
                   Assert.Equal(1016.0, clive.ILLuftdruck.Value.Value, 0)
                   Assert.Equal(21.0, clive.ILLufttemperatur.Value.Value, 1)
                   Assert.Equal(10.0, clive.ILWassertiefe.Value.Value, 1)
                   ' true wind from 12 kn apparent at 45 degrees and 6.5 kn over ground
                   Assert.Equal(8.7, clive.ILWindspeed.Value.Value, 1)
                   Assert.Equal(6.5, TC.Main.MaxSpeed.GroundSpeed.Value, 1)
               End Sub)

        ' the view menus choose what is shown: water speed, depth below the keel of a ship with
        ' 2 m draught and its transducer 0.5 m deep, wind in m/s
        Dim windUnit = TC.Run(Function() TripCon.m_Tools.UnitWindspeed)
        TC.Run(Sub()
                   TripCon.CalcWaterDepth.Tiefgang = 2.0
                   TripCon.CalcWaterDepth.EinbautiefeSensor = 0.5
                   TripCon.m_Tools.UnitWindspeed = OBLEVIO.DBConnector.def.eLabelID.ms
                   TC.Main.it_WaterSpeed.PerformClick()
                   TC.Main.it_WTKeel.PerformClick()
               End Sub)
        Assert.True(F.SendUntil(Instruments(), Function() clive.ILSpeed.Value = 5.2 AndAlso clive.ILWassertiefe.Value = 8.5 AndAlso clive.ILWindspeed.Value < 5))
        TC.Run(Sub()
                   TC.Main.it_WTSurface.PerformClick()
                   Assert.Equal(10.5, clive.ILWassertiefe.Value.Value, 1)
                   TC.Main.it_GroundSpeed.PerformClick()
                   TripCon.m_Tools.UnitWindspeed = windUnit
                   TripCon.CalcWaterDepth.Tiefgang = 0
                   TripCon.CalcWaterDepth.EinbautiefeSensor = 0
               End Sub)

        ' the transducer's own reading in feet
        Dim depthUnit = TC.Run(Function() TripCon.m_Tools.UnitWaterDepth)
        TC.Run(Sub()
                   TripCon.m_Tools.UnitWaterDepth = OBLEVIO.DBConnector.def.eLabelID.feet
                   TC.Main.it_WTTransducer.PerformClick()
               End Sub)
        Assert.True(F.SendUntil(Instruments(), Function() Math.Abs(clive.ILWassertiefe.Value.GetValueOrDefault() - 32.8) < 0.5))
        TC.Run(Sub()
                   TripCon.m_Tools.UnitWaterDepth = depthUnit
                   TC.Main.it_WTSurface.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub SourceDialogAddsATcpSourceRefusesAWrongPortOrAddressAndRemovesIt()
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        Dim port As Integer = CType(server.LocalEndpoint, IPEndPoint).Port
        Dim accepted = server.AcceptTcpClientAsync()
        Dim dlg As TripCon.frm_DataSource = Nothing
        Dim rows As Integer
        TC.Answer(Sub(f As Form)
                      dlg = CType(f, TripCon.frm_DataSource)
                      rows = dlg.lv_Sources.Items.Count
                      dlg.rb_TCP.Checked = True
                      dlg.edt_IPAddress.Text = "127.0.0.1"
                      dlg.edt_Port.Text = "70000"
                      dlg.btn_Add.PerformClick()
                      dlg.edt_Port.Text = port.ToString()
                      dlg.edt_IPAddress.Text = "127.0.0."
                      dlg.btn_Add.PerformClick()
                      dlg.edt_IPAddress.Text = "127.0.0.1"
                      dlg.btn_Add.PerformClick()
                      dlg.btn_Close.PerformClick()
                  End Sub, TripConHarness.Result(1), TripConHarness.Result(1))
        ClickOnSystemTab("btn_ConfigNMEA")

        Assert.Equal(rows + 1, TC.Run(Function() dlg.lv_Sources.Items.Count))
        Dim refused = TC.Seen.Where(Function(s) s.StartsWith("DialogBox")).ToList()
        Assert.Equal(2, refused.Count)
        Assert.Contains(TC.Run(Function() TripCon.m_Translation.TT.GetText(OBLEVIO.DBConnector.def.eLabelID.ERR_INVALID_IP)), refused(1))
        Assert.Contains(TripCon.db.getTCPConnections(), Function(c) c.IPAddress = "127.0.0.1" AndAlso c.Port = port)
        ' the listener connects to the peer, and what it sends reaches the console
        Assert.True(accepted.Wait(10000))
        Using peer As TcpClient = accepted.Result
            Dim data As Byte() = Text.Encoding.ASCII.GetBytes(NMEAFixture.Sentence("YXMTW,11.0,C") & vbCrLf)
            Dim until As Date = Now.AddSeconds(10)
            While Now < until AndAlso TC.Run(Function() TC.Main.clive.ILWassertemperatur.Value.GetValueOrDefault()) <> 11.0
                peer.GetStream().Write(data, 0, data.Length)
                Thread.Sleep(300)
            End While
        End Using
        Assert.Equal(11.0, TC.Run(Function() TC.Main.clive.ILWassertemperatur.Value))

        TC.Answer(Sub(f As Form)
                      dlg = CType(f, TripCon.frm_DataSource)
                      Dim item = dlg.lv_Sources.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text.Contains(port.ToString()))
                      item.Selected = True
                      dlg.btn_Remove.PerformClick()
                      dlg.btn_Close.PerformClick()
                  End Sub)
        ClickOnSystemTab("btn_ConfigNMEA")
        Assert.DoesNotContain(TripCon.db.getTCPConnections(), Function(c) c.Port = port)
        Assert.DoesNotContain(TC.Run(Function() TripCon.NMEA_Stuff.nmea.getListeners()), Function(l) l.Name.Contains(port.ToString()))
        server.Stop()
    End Sub

End Class

''' <summary>
''' 038 TripCon started with a stored TCP source whose address does not parse before a UDP source.
''' </summary>
<Collection("CommonAppData")>
Public Class NMEAStoredSourcesTests

    <Fact>
    Public Sub ATcpSourceWhoseAddressDoesNotParseLeavesTheStartAndTheUdpSourceListening()
        Using TC As New TripConHarness()
            Dim port As Integer = NMEAFixture.FreeUdpPort()
            Dim dbc As New OBLEVIO.DBConnector.DatabaseConnectorBase(TC.Database)
            dbc.NmeaTcpConnections.Insert("", 10110)
            dbc.NmeaUdpConnections.Insert(port)
            dbc.CloseConnection()
            TC.Start()
            Dim udp = TC.Run(Function() TripCon.NMEA_Stuff.nmea.getListeners().Where(Function(l) l.Name = "UDP (" & port & ")").ToList())
            Try
                Assert.Single(udp)
                Assert.True(udp(0).IsOpen)
            Finally
                TC.Run(Sub() udp.ForEach(AddressOf TripCon.NMEA_Stuff.nmea.removeListener))
            End Try
        End Using
    End Sub

End Class
