using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Xunit;

namespace OBLEVIO.Tests
{
    public class TwitterApiTests
    {
        /// <summary>A local Twitter peer: answers the OAuth and REST paths and keeps what it was sent.</summary>
        private static HttpListener Peer(List<string> received, out string baseAddress)
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            baseAddress = "http://127.0.0.1:" + port + "/";
            var listener = new HttpListener();
            listener.Prefixes.Add(baseAddress);
            listener.Start();
            new Thread(() =>
            {
                while (listener.IsListening)
                {
                    HttpListenerContext ctx;
                    try { ctx = listener.GetContext(); } catch { return; }
                    string body = new StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd();
                    string path = ctx.Request.Url.AbsolutePath;
                    lock (received) received.Add(path + " " + WebUtility.UrlDecode(body));
                    string answer =
                        path.EndsWith("request_token") ? "oauth_token=rq1&oauth_token_secret=rqs" :
                        path.EndsWith("access_token") ? (body.Contains("oauth_verifier=1234567") ? "oauth_token=ac1&oauth_token_secret=acs&user_id=42" : "oauth_token=&oauth_token_secret=&user_id=0") :
                        path.EndsWith("verify_credentials.json") ? "{\"id\":42,\"screen_name\":\"skipper\"}" :
                        path.EndsWith("upload.json") ? "{\"media_id_string\":\"m" + received.Count + "\"}" :
                        "{\"id\":7,\"text\":\"ok\"}";
                    byte[] bytes = Encoding.UTF8.GetBytes(answer);
                    ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                    ctx.Response.Close();
                }
            }) { IsBackground = true }.Start();
            return listener;
        }

        [Fact]
        public void AuthorizesAndTweetsWithAndWithoutMedia()
        {
            var received = new List<string>();
            string baseAddress;
            using (var peer = Peer(received, out baseAddress))
            {
                Environment.SetEnvironmentVariable("TWITTER_API_BASE", baseAddress);
                try
                {
                    var api = new OBLEVIO.TwitterApi.TwitterApi();
                    Assert.Equal(baseAddress + "oauth/authorize?oauth_token=rq1", api.GetAuthorizeUriAsync());
                    string token, secret;
                    Assert.False(api.Verify("0000000", out token, out secret));
                    Assert.True(api.Verify("1234567", out token, out secret));
                    Assert.Equal("ac1", token);
                    Assert.True(api.Authenticate(token, secret));

                    api.sendTweet(new string('x', 130));
                    api.sendTweet("Hafen erreicht", new Dictionary<string, Stream> { { "a.jpg", new MemoryStream(new byte[] { 1, 2, 3 }) } });
                    api.sendTweet("");

                    string text = new string('x', 118) + " https://goo.gl/Z5PC7s";
                    Assert.Contains("/1.1/statuses/update.json status=" + text, received);
                    int upload = received.FindIndex(r => r.StartsWith("/1.1/media/upload.json"));
                    Assert.Equal("/1.1/statuses/update.json status=Hafen erreicht&media_ids=m" + (upload + 1), received[upload + 1]);
                    Assert.Equal(2, received.FindAll(r => r.StartsWith("/1.1/statuses/update.json")).Count);
                }
                finally { Environment.SetEnvironmentVariable("TWITTER_API_BASE", null); }
            }
        }

        [Fact]
        public void ALinkThatIsNoHttpAddressIsNotValid()
        {
            Assert.False(OBLEVIO.TwitterApi.GoogleUrlShortener.isUrlIsValid("livetoern/main.php"));
            Assert.False(OBLEVIO.TwitterApi.GoogleUrlShortener.isUrlIsValid("ftp://127.0.0.1/main.php"));
        }
    }
}
