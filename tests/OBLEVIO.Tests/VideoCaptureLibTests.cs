using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using DirectShowLib;
using OBLEVIO.VideoCaptureLib;
using Xunit;

namespace OBLEVIO.Tests
{
    public class VideoCaptureLibTests
    {
        [Fact]
        public void ListsDevicesRecordsAndStops()
        {
            DsDevice camera = VideoCapture.getVideoDevices()[0];
            Assert.Null(VideoCapture.GetVideoDeviceByName(camera.Name.ToLower()));
            DsDevice microphone = VideoCapture.GetAudioDeviceByName(VideoCapture.getAudioDevices()[0].Name);
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".avi");
            using (var preview = new Panel())
            {
                var capture = new VideoCapture(VideoCapture.GetVideoDeviceByName(camera.Name), microphone, preview, file);
                string completed = null;
                capture.CaptureCompleted += e => completed = e.Filename;
                Assert.True(capture.startRecord(), capture.lastError);
                Thread.Sleep(600);
                capture.stopRecord();
                Assert.Equal(file, completed);
                Assert.True(new FileInfo(file).Length > 0);
                Assert.False(capture.startRecord());
            }
            File.Delete(file);
        }

        [Fact]
        public void CameraPreviewTakesASnapshot()
        {
            using (var preview = new Panel())
            using (var camera = new CameraPreviewCaptureSnapshot(CameraPreviewCaptureSnapshot.getVideoDevices()[0], preview))
            {
                long elapsed = 0;
                IntPtr buffer = camera.Click(ref elapsed);
                try
                {
                    using (var snapshot = camera.GetSnapshot(buffer))
                    {
                        Assert.True(snapshot.Width > 0 && snapshot.Height > 0);
                        Assert.NotEqual(snapshot.GetPixel(1, 1), snapshot.GetPixel(snapshot.Width - 2, 1));
                    }
                }
                finally { Marshal.FreeCoTaskMem(buffer); }
                Assert.Null(camera.GetSnapshot(IntPtr.Zero));
            }
        }
    }
}
