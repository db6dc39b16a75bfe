using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using OBLEVIO.RtspMediaControl;
using Xunit;

namespace OBLEVIO.Tests
{
    public class RtspMediaControlTests
    {
        private static void PumpUntil(Func<bool> done)
        {
            var sw = Stopwatch.StartNew();
            while (!done() && sw.ElapsedMilliseconds < 10000) { Application.DoEvents(); System.Threading.Thread.Sleep(10); }
            Assert.True(done());
        }

        [Fact]
        public void ConnectsSnapsRecordsForATimeAndDisconnects()
        {
            using (var form = new Form())
            {
                var rtsp = new RtspMediaControlLib();
                form.Controls.Add(rtsp);
                form.Show();
                bool connected = false, disconnected = false;
                int snapshots = 0, lastRemaining = -1;
                VideoDataEventArgs clip = null;
                rtsp.OnDeviceConnected += (s, e) => connected = true;
                rtsp.OnDeviceDisconnected += (s, e) => disconnected = true;
                rtsp.OnSnapshotCreated += (s, e) => snapshots++;
                rtsp.OnVideoRecordingTimerElapsed += (s, e) => lastRemaining = e.remaining;
                rtsp.OnVideoRecordingCompleted += (s, e) => clip = e;

                rtsp.connect(form.Handle, "rtsp://127.0.0.1:554/screenmirror/", "MFD");
                PumpUntil(() => connected && snapshots > 0);
                using (Bitmap snapshot = rtsp.getSnapshot())
                    Assert.Equal(rtsp.VideoSize.Value, (SizeF)snapshot.Size);

                rtsp.startRecord(1);
                PumpUntil(() => clip != null);
                Assert.Equal(0, lastRemaining);
                Assert.Equal(string.Empty, clip.ErrorMessage);
                Assert.True(clip.data.Length > 0);

                rtsp.disconnect();
                Assert.True(disconnected);
                Assert.Null(rtsp.getImageRescaled(null));
            }
        }

        /// <summary>
        /// A log subscriber that fails once on the watchdog's thread: the watchdog goes on asking for frames, and
        /// disconnect returns.
        /// </summary>
        [Fact]
        public void WatchdogOutlivesAFailingLogSubscriberAndDisconnects()
        {
            using (var form = new Form())
            {
                var rtsp = new RtspMediaControlLib();
                form.Controls.Add(rtsp);
                form.Show();
                bool failed = false;
                int snapshots = 0;
                rtsp.OnSnapshotCreated += (s, e) => snapshots++;
                rtsp.OnError += (s, e) =>
                {
                    if (!failed && rtsp.InvokeRequired)
                    {
                        failed = true;
                        throw new System.IO.IOException("log file is full");
                    }
                };

                rtsp.connect(form.Handle, "rtsp://127.0.0.1:554/screenmirror/", "MFD");
                PumpUntil(() => failed);
                int seen = snapshots;
                PumpUntil(() => snapshots > seen + 2);

                rtsp.disconnect();
            }
        }
    }
}
