using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography.X509Certificates;
using Xunit;

namespace OBLEVIO.Tests
{
    /// <summary>
    /// FTPS jobs of 025 against a pyftpdlib server on 127.0.0.1 with a certificate made for the test.
    /// </summary>
    public class FTPTests : IDisposable
    {
        private readonly string dir = Path.Combine(Path.GetTempPath(), "tcftp-" + Path.GetRandomFileName());
        private readonly Process server;
        private readonly string url;

        private static void Run(string file, string args)
        {
            using (Process p = Process.Start(new ProcessStartInfo(file, args) { UseShellExecute = false, RedirectStandardError = true }))
            {
                p.StandardError.ReadToEnd();
                p.WaitForExit();
            }
        }

        public FTPTests()
        {
            Directory.CreateDirectory(Path.Combine(dir, "root"));
            string key = Path.Combine(dir, "key.pem"), cert = Path.Combine(dir, "cert.pem");
            Run("openssl", string.Format("req -x509 -newkey rsa:2048 -nodes -days 1 -subj /CN=127.0.0.1 -addext subjectAltName=IP:127.0.0.1 -keyout {0} -out {1}", key, cert));
            File.AppendAllText(key, File.ReadAllText(cert));
            TcpListener free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            int port = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            server = Process.Start(new ProcessStartInfo("/usr/bin/python3", string.Format("{0} {1} {2} {3}",
                Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ftps_server.py"), Path.Combine(dir, "root"), port, key)) { UseShellExecute = false, RedirectStandardError = true });
            server.ErrorDataReceived += (s, e) => { };
            server.BeginErrorReadLine();
            for (int i = 0; i < 50; i++)
            {
                try { new TcpClient("127.0.0.1", port).Close(); break; }
                catch (SocketException) { System.Threading.Thread.Sleep(100); }
            }
            url = "ftp://127.0.0.1:" + port;
            // TripCon sets a process-wide check of the server certificate; here it trusts the test's own certificate.
            string thumbprint = new X509Certificate2(cert).Thumbprint;
            ServicePointManager.ServerCertificateValidationCallback = (s, c, chain, errors) => errors == SslPolicyErrors.None || c.GetCertHashString() == thumbprint;
        }

        public void Dispose()
        {
            ServicePointManager.ServerCertificateValidationCallback = null;
            server.Kill();
            server.WaitForExit();
            Directory.Delete(dir, true);
        }

        [Fact]
        public void FilesAreUploadedListedRenamedDownloadedAndDeleted()
        {
            string local = Path.Combine(dir, "log.tcx"), back = Path.Combine(dir, "back.tcx");
            byte[] data = Enumerable.Range(0, 5000).Select(i => (byte)i).ToArray();
            File.WriteAllBytes(local, data);
            long sent = 0;
            FTP.TxBytesEventHandler count = e => sent += e.TxBytes;

            FTP.MakeDirectory(url + "/logs", new NetworkCredential("tripcon", "secret"), false);
            Assert.Equal(5000, FTP.Upload(local, url + "/logs/a.tcx", "tripcon", "secret", false));
            FTP.OnTxBytes += count;
            try
            {
                Assert.Equal(5000, FTP.UploadAsync(local, url + "/logs/b.tcx", "tripcon", "secret", false));
            }
            finally
            {
                FTP.OnTxBytes -= count;
            }
            Assert.Equal(5000, sent);
            Assert.Equal(new[] { "a.tcx", "b.tcx" }, FTP.GetFileList(url + "/logs/", "tripcon", "secret", false).OrderBy(f => f));

            FTP.Rename(url + "/logs/a.tcx", "tripcon", "secret", "c.tcx", false);
            Assert.Equal(5000, FTP.Download(url + "/logs/c.tcx", back, "tripcon", "secret", false));
            Assert.Equal(data, File.ReadAllBytes(back));

            FTP.Delete(url + "/logs/c.tcx", "tripcon", "secret", false);
            Assert.Throws<FileNotFoundException>(() => FTP.Delete(url + "/logs/c.tcx", "tripcon", "secret", false));
            Assert.Equal(new[] { "b.tcx" }, Directory.GetFiles(Path.Combine(dir, "root", "logs")).Select(Path.GetFileName));
        }

        [Fact]
        public void FailedTransfersLeaveTheLocalFileFree()
        {
            string local = Path.Combine(dir, "log.tcx"), back = Path.Combine(dir, "back.tcx");
            File.WriteAllText(local, "log");

            // The remote file is missing: the target is written anew at once.
            Assert.Throws<FTP.FtpException>(() => FTP.Download(url + "/missing.tcx", back, "tripcon", "secret", false));
            File.WriteAllText(back, "kept");
            // The server rejects the login: the source is written at once.
            Assert.Throws<FTP.FtpException>(() => FTP.Upload(local, url + "/a.tcx", "tripcon", "wrong", false));
            File.AppendAllText(local, " more");
            Assert.Equal("log more", File.ReadAllText(local));
        }
    }
}
