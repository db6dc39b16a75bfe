using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using Xunit;

namespace OBLEVIO.Tests
{
    // 042 TripConUpdater against an update server on 127.0.0.1 (its UrlPath setting points there).
    public class TripConUpdaterTests : IDisposable
    {
        private readonly string dir = ProgramFolder.TempDir();
        private readonly HttpListener server = new HttpListener();
        private readonly ConcurrentQueue<string> requests = new ConcurrentQueue<string>();
        private Process updater;

        private string Www => Path.Combine(dir, "www");
        private string TempFolder => Path.Combine(dir, "tmp");
        private string RegistryValues => Path.Combine(dir, "reg", "LocalMachine", "software", "oblevio gmbh", "tripcon", "values.xml");

        public TripConUpdaterTests()
        {
            Directory.CreateDirectory(Www);
            Directory.CreateDirectory(TempFolder);
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            server.Prefixes.Add("http://127.0.0.1:" + port + "/");
            server.Start();
            new Thread(Serve) { IsBackground = true }.Start();

            // The updater as installed elsewhere, its setting pointing at this server.
            string app = Path.Combine(dir, "app");
            Directory.CreateDirectory(app);
            File.Copy(Path.Combine(ProgramFolder.Bin, "TripConUpdater.exe"), Path.Combine(app, "TripConUpdater.exe"));
            File.Copy(Path.Combine(ProgramFolder.Bin, "TCUpdater-Translation.xml"), Path.Combine(app, "TCUpdater-Translation.xml"));
            File.WriteAllText(Path.Combine(app, "TripConUpdater.exe.config"),
                File.ReadAllText(Path.Combine(ProgramFolder.Bin, "TripConUpdater.exe.config"))
                    .Replace("https://updates.example/download/patch/", "http://127.0.0.1:" + port + "/"));
            File.Copy(Path.Combine(ProgramFolder.Bin, "TripConSetup.exe"), Path.Combine(Www, "TripConSetup.exe"));
        }

        private void Serve()
        {
            while (server.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = server.GetContext(); } catch (Exception) { return; }
                string file = Path.Combine(Www, ctx.Request.Url.AbsolutePath.TrimStart('/'));
                requests.Enqueue(ctx.Request.Url.AbsolutePath);
                if (File.Exists(file))
                {
                    byte[] data = File.ReadAllBytes(file);
                    ctx.Response.ContentLength64 = data.Length;
                    ctx.Response.OutputStream.Write(data, 0, data.Length);
                }
                else
                {
                    ctx.Response.StatusCode = 404;
                }
                ctx.Response.Close();
            }
        }

        private void Install(string version)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(RegistryValues));
            File.WriteAllText(RegistryValues, "<values><value name=\"Application_Version\" type=\"string\">" + version + "</value></values>");
        }

        private void StartUpdater()
        {
            updater = ProgramFolder.Start(Path.Combine(dir, "app", "TripConUpdater.exe"), "", dir, new Dictionary<string, string>
            {
                ["MONO_REGISTRY_PATH"] = Path.Combine(dir, "reg"),
                ["TMPDIR"] = TempFolder,
                ["MONO_PATH"] = ProgramFolder.Bin,
            });
        }

        private static bool Within(int seconds, Func<bool> condition)
        {
            for (var sw = Stopwatch.StartNew(); sw.Elapsed.TotalSeconds < seconds; Thread.Sleep(200))
            {
                if (condition()) return true;
            }
            return condition();
        }

        [Fact]
        public void DownloadsAndStartsTheNewerVersion()
        {
            Install("3.5.0.0");
            File.WriteAllText(Path.Combine(Www, "TripConVersion3.txt"), "3.5.0.0,TripConSetup-old.exe,1\n3.6.6.0,TripConSetup.exe,1\n");
            StartUpdater();

            Assert.True(updater.WaitForExit(60000), "the updater closes once the installer runs");
            Assert.True(File.Exists(Path.Combine(TempFolder, "TripConSetup.exe")));
            // The installer stand-in records its version as the installed one.
            Assert.True(Within(30, () => File.ReadAllText(RegistryValues).Contains("3.6.6.0")));
        }

        [Fact]
        public void NoNewerVersionDownloadsNothing()
        {
            Install("3.6.6.0");
            File.WriteAllText(Path.Combine(Www, "TripConVersion3.txt"), "3.6.6.0,TripConSetup.exe,1\n3.7.0.0,TripConSetup.exe,0\n");
            StartUpdater();

            Assert.True(Within(60, () => requests.Contains("/TripConVersion3.txt")));
            Thread.Sleep(3000);
            Assert.False(updater.HasExited, "the updater stays open with its message");
            Assert.DoesNotContain("/TripConSetup.exe", requests);
            Assert.Empty(Directory.GetFiles(TempFolder));
        }

        public void Dispose()
        {
            if (updater != null && !updater.HasExited) updater.Kill();
            server.Close();
        }
    }
}
