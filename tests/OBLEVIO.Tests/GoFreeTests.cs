using System;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;
using OBLEVIO.GoFreeLibrary;
using Xunit;

/// <summary>
/// A display added by address, with its navigation websocket served by a local peer.
/// </summary>
public class GoFreeTests
{
	/// <summary>
	/// Accepts one websocket client, hands on its first text message and answers it.
	/// </summary>
	private static async Task WebSocketPeer(TcpListener server, string answer, TaskCompletionSource<string> received)
	{
		using (TcpClient client = await server.AcceptTcpClientAsync())
		{
			NetworkStream stream = client.GetStream();
			byte[] buffer = new byte[4096];
			int n = await stream.ReadAsync(buffer, 0, buffer.Length);
			string request = Encoding.ASCII.GetString(buffer, 0, n);
			string key = request.Split('\n')[Array.FindIndex(request.Split('\n'), l => l.StartsWith("Sec-WebSocket-Key:", StringComparison.OrdinalIgnoreCase))].Split(':')[1].Trim();
			string accept = Convert.ToBase64String(SHA1.Create().ComputeHash(Encoding.ASCII.GetBytes(key + "258EAFA5-E914-47DA-95CA-C5AB0DC85B11")));
			byte[] response = Encoding.ASCII.GetBytes("HTTP/1.1 101 Switching Protocols\r\nUpgrade: websocket\r\nConnection: Upgrade\r\nSec-WebSocket-Accept: " + accept + "\r\n\r\n");
			await stream.WriteAsync(response, 0, response.Length);
			// A client frame is masked: 2 header bytes, 4 mask bytes, payload.
			n = await stream.ReadAsync(buffer, 0, buffer.Length);
			int length = buffer[1] & 0x7F;
			byte[] payload = new byte[length];
			for (int i = 0; i < length; i++)
			{
				payload[i] = (byte)(buffer[6 + i] ^ buffer[2 + i % 4]);
			}
			received.TrySetResult(Encoding.UTF8.GetString(payload));
			byte[] text = Encoding.UTF8.GetBytes(answer);
			byte[] frame = new byte[2 + text.Length];
			frame[0] = 0x81;
			frame[1] = (byte)text.Length;
			text.CopyTo(frame, 2);
			await stream.WriteAsync(frame, 0, frame.Length);
			await stream.ReadAsync(buffer, 0, buffer.Length);
		}
	}

	[Fact]
	public void StaticDeviceOpensItsJsonWebsocketAndGivesItsRtspAddress()
	{
		var server = new TcpListener(IPAddress.Loopback, 2053);
		server.Start();
		var gofree = new GoFree { useRemoteProtocol = false };
		MFD added = null;
		var message = new TaskCompletionSource<string>();
		gofree.EventDeviceAdded += (o, e) => added = (MFD)o;
		try
		{
			var received = new TaskCompletionSource<string>();
			Task peer = WebSocketPeer(server, "{\"Version\":\"1\"}", received);
			Assert.False(gofree.addStaticDevice("0.0.0.0", "00:11:22:33:44:55"));
			Assert.True(gofree.addStaticDevice("127.0.0.1", "00:11:22:33:44:55"));
			Assert.NotNull(added);
			Assert.Equal(new byte[] { 0x00, 0x11, 0x22, 0x33, 0x44, 0x55 }, added.MacAddressData);
			Assert.Equal(10110, added.getPort(eService.GoFreeService));
			Assert.Equal("rtsp://127.0.0.1:554/screenmirror/", added.getRtspUrl());
			for (int i = 0; i < 100 && !added.isJsonOpened(); i++)
			{
				System.Threading.Thread.Sleep(50);
			}
			Assert.True(added.isJsonOpened(), "websocket not opened");
			added.JsonMessageReceived += (s, a) => message.TrySetResult(a.Message);
			gofree.jsonEventSetWaypoint();
			Assert.True(received.Task.Wait(5000), "nothing sent");
			Assert.Equal("{\"EventSet\":[{\"id\":6}]}", received.Task.Result);
			Assert.True(message.Task.Wait(5000), "no message");
			Assert.Equal("{\"Version\":\"1\"}", message.Task.Result);
		}
		finally
		{
			gofree.DisconnectAllDevices();
			server.Stop();
		}
	}
}
