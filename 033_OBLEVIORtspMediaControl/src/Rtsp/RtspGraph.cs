// Stand-in for the RTSP DirectShow graph of RtspMediaControlLib, written from the control's calls: it builds the
// graph on the DirectShowLib stand-in around the Datastead source filter (stubs/), takes the filter's events when
// the graph posts its notify message to the control, and hands them on as the control's events.
using System;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Datastead;
using DatasteadDirectShow;
using DirectShowLib;

namespace OBLEVIO.RtspMediaControl.Rtsp
{
    public class RtspGraph
    {
        /// <summary>The message the graph posts to the owner window; the control's WndProc answers it.</summary>
        public const int WM_GRAPHNOTIFY = 0x8001;

        public Action<string> m_AddToLog;
        public event ImageCreatedEventHandler OnSnapshotCreated;
        public event StringEventHandler OnError;
        public event EventHandler OnDeviceConnected;
        public event EventHandler OnDeviceDisconnected;
        public event VideoDataEventHandler OnVideoRecordingCompleted;

        public IGraphBuilder m_graphBuilder;
        public ICaptureGraphBuilder2 m_captureGraphBuilder;
        public IMediaEventEx m_mediaEvent;
        public IVideoWindow m_videoWindow;
        public IBaseFilter m_DatasteadRTSPSource;
        public DatasteadRTSPSourceConfigHelper m_DatasteadRTSPConfigHelper;
        public Control m_DisplayWindow;
        public int offsetX;
        public int offsetY;
        public SizeF? VideoSize;

        private IntPtr owner;
        private bool connected;

        public RtspGraph(IntPtr handle)
        {
            owner = handle;
        }

        public void GetInterfaces(IntPtr handle)
        {
            owner = handle;
            m_graphBuilder = (IGraphBuilder)new FilterGraph();
            m_captureGraphBuilder = (ICaptureGraphBuilder2)new CaptureGraphBuilder2();
            m_mediaEvent = (IMediaEventEx)m_graphBuilder;
            m_videoWindow = (IVideoWindow)m_graphBuilder;
            DsError.ThrowExceptionForHR(m_mediaEvent.SetNotifyWindow(owner, WM_GRAPHNOTIFY, IntPtr.Zero));
        }

        public void QueryFilterInterfaces()
        {
            m_DatasteadRTSPConfigHelper = new DatasteadRTSPSourceConfigHelper(m_DatasteadRTSPSource);
        }

        /// <summary>Takes every pending graph event and raises the matching event.</summary>
        public void HandleGraphEvent()
        {
            if (m_mediaEvent == null) return;
            EventCode code;
            IntPtr p1, p2;
            while (m_mediaEvent != null && m_mediaEvent.GetEvent(out code, out p1, out p2, 0) >= 0)
            {
                m_mediaEvent.FreeEventParams(code, p1, p2);
                if (code != RTSPFilter.EC_RTSPNOTIFY) continue;
                switch ((RTSPFilter.RTSPNotify)p1.ToInt32())
                {
                    case RTSPFilter.RTSPNotify.Connected:
                        connected = true;
                        OnDeviceConnected?.Invoke(this, EventArgs.Empty);
                        break;
                    case RTSPFilter.RTSPNotify.Disconnected:
                        connected = false;
                        OnDeviceDisconnected?.Invoke(this, EventArgs.Empty);
                        break;
                    case RTSPFilter.RTSPNotify.FrameCaptured:
                        if (!VideoSize.HasValue)
                            using (Image frame = Image.FromHbitmap(p2)) VideoSize = frame.Size;
                        OnSnapshotCreated?.Invoke(this, new ImageCreatedEventArgs(p2));
                        break;
                    case RTSPFilter.RTSPNotify.RecordingCompleted:
                        string file = TakeString(p2);
                        OnVideoRecordingCompleted?.Invoke(this, new VideoDataEventArgs(file));
                        break;
                    case RTSPFilter.RTSPNotify.Error:
                        string message = TakeString(p2);
                        m_AddToLog?.Invoke(message);
                        OnError?.Invoke(this, new StringEventArgs(message));
                        break;
                }
            }
        }

        private static string TakeString(IntPtr p)
        {
            string s = Marshal.PtrToStringUni(p);
            Marshal.FreeHGlobal(p);
            return s;
        }

        /// <summary>Stops and drops the graph; a connected source reports its disconnect.</summary>
        public void CloseInterfaces()
        {
            if (m_graphBuilder != null)
            {
                ((IMediaControl)m_graphBuilder).Stop();
                if (m_DatasteadRTSPSource != null) m_graphBuilder.RemoveFilter(m_DatasteadRTSPSource);
            }
            m_DatasteadRTSPConfigHelper = null;
            m_DatasteadRTSPSource = null;
            m_videoWindow = null;
            m_mediaEvent = null;
            m_captureGraphBuilder = null;
            m_graphBuilder = null;
            VideoSize = null;
            if (connected)
            {
                connected = false;
                OnDeviceDisconnected?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>The margins left and right, or above and below, of the video zoomed into the display window.</summary>
        public void calculateOffset()
        {
            offsetX = offsetY = 0;
            if (!VideoSize.HasValue || m_DisplayWindow == null || VideoSize.Value.Width <= 0 || VideoSize.Value.Height <= 0) return;
            Size area = m_DisplayWindow.ClientSize;
            float scale = Math.Min(area.Width / VideoSize.Value.Width, area.Height / VideoSize.Value.Height);
            offsetX = (int)Math.Round((area.Width - VideoSize.Value.Width * scale) / 2);
            offsetY = (int)Math.Round((area.Height - VideoSize.Value.Height * scale) / 2);
        }

        public void ResizeVideoWindow()
        {
            if (m_videoWindow != null && m_DisplayWindow != null)
                m_videoWindow.SetWindowPosition(0, 0, m_DisplayWindow.ClientSize.Width, m_DisplayWindow.ClientSize.Height);
        }

        /// <summary>The image in the video's size.</summary>
        public Bitmap getRescaledImage(Bitmap img)
        {
            if (img == null || !VideoSize.HasValue || img.Size == Size.Round(VideoSize.Value)) return img;
            return new Bitmap(img, Size.Round(VideoSize.Value));
        }
    }
}
