// Stand-in for the Datastead RTSP/RTMP DirectShow source filter (a commercial Windows filter) and its .NET config
// helper, with only the members 033 RtspMediaControl calls. It is a test device, no streaming engine: opening an
// rtsp:// or rtmp:// URL "connects" at once, a captured frame is a plain pattern with the overlay's time, and a
// recording file gets the JPEG of every frame captured while it is open ("nul.*" discards, as on Windows).
// It reports to the graph as the filter does, through the graph's event sink.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using System.Threading;
using DirectShowLib;

namespace Datastead
{
    public static class RTSPFilter
    {
        /// <summary>CLSID of the source filter.</summary>
        public static readonly Guid DatasteadRtspRtmpSource = new Guid("55D1139D-5E0D-4123-9AED-575D7B039569");

        public enum RTSPConfigParam
        {
            RTSP_VideoStream_Enabled_bool,
            RTSP_AudioStream_Enabled_bool,
            RTSP_VideoStream_Recorded_bool,
            RTSP_AudioStream_Recorded_bool,
            RTSP_VideoStream_ConfigureTextOverlay_str,
            RTSP_Source_RTSPTransport_int,
            RTSP_Source_RecordingFileName_str,
            RTSP_Action_OpenURLAsync,
            RTSP_Action_CaptureFrame,
            RTSP_Action_RecordToNewFileNow
        }

        /// <summary>The graph event the filter sends; its first parameter tells what happened.</summary>
        public const EventCode EC_RTSPNOTIFY = (EventCode)0xA000;

        public enum RTSPNotify
        {
            Connected = 1,
            Disconnected = 2,
            FrameCaptured = 3,      // second parameter: HBITMAP of the frame
            RecordingCompleted = 4, // second parameter: file name (HGlobal, Unicode), freed by the receiver
            Error = 5               // second parameter: message (HGlobal, Unicode), freed by the receiver
        }

        [Guid("55D1139D-5E0D-4123-9AED-575D7B039569")]
        public class DatasteadRtspRtmpSourceFilter : FilterBase
        {
            internal const int Width = 320, Height = 240;
            internal readonly Dictionary<RTSPConfigParam, object> Settings = new Dictionary<RTSPConfigParam, object>();
            private readonly Queue<IntPtr> frames = new Queue<IntPtr>();
            private string recordingFile;
            private int frameNumber;

            private void Notify(RTSPNotify what, IntPtr param)
            {
                var sink = Graph as IMediaEventSink;
                if (sink != null) sink.Notify(EC_RTSPNOTIFY, (IntPtr)(int)what, param);
            }

            internal int OpenURL(string url)
            {
                Uri uri;
                if (!Uri.TryCreate(url, UriKind.Absolute, out uri) || (uri.Scheme != "rtsp" && uri.Scheme != "rtmp"))
                    return unchecked((int)0x80070057); // E_INVALIDARG
                ThreadPool.QueueUserWorkItem(_ => Notify(RTSPNotify.Connected, IntPtr.Zero));
                return 0;
            }

            internal int CaptureFrame()
            {
                object overlay;
                Settings.TryGetValue(RTSPConfigParam.RTSP_VideoStream_ConfigureTextOverlay_str, out overlay);
                using (var bmp = new Bitmap(Width, Height, PixelFormat.Format24bppRgb))
                {
                    using (Graphics g = Graphics.FromImage(bmp))
                    {
                        g.Clear(Color.SteelBlue);
                        g.FillEllipse(Brushes.White, (frameNumber * 8) % Width, Height / 3, 40, 40);
                        string text = OverlayText(overlay as string);
                        if (text.Length > 0) g.DrawString(text, SystemFonts.DefaultFont, Brushes.Black, 4, Height - 20);
                    }
                    frameNumber++;
                    if (recordingFile != null)
                        using (var fs = new FileStream(recordingFile, FileMode.Append)) bmp.Save(fs, ImageFormat.Jpeg);
                    IntPtr hbitmap = bmp.GetHbitmap();
                    // The receiver reads a frame after this returns: the last few stay alive.
                    frames.Enqueue(hbitmap);
                    while (frames.Count > 8) Gdi.Delete(frames.Dequeue());
                    Notify(RTSPNotify.FrameCaptured, hbitmap);
                }
                return 0;
            }

            /// <summary>"|overlayid=1|...|text=abc|..." gives "abc".</summary>
            private static string OverlayText(string overlay)
            {
                foreach (string part in (overlay ?? string.Empty).Split('|'))
                    if (part.StartsWith("text=")) return part.Substring(5);
                return string.Empty;
            }

            /// <summary>Closes the open recording (and reports it) and records into the new file from now on.</summary>
            internal int RecordToNewFile(string fileName)
            {
                if (recordingFile != null)
                    Notify(RTSPNotify.RecordingCompleted, Marshal.StringToHGlobalUni(recordingFile));
                bool discard = Path.GetFileNameWithoutExtension(fileName ?? "nul").Equals("nul", StringComparison.OrdinalIgnoreCase);
                recordingFile = discard ? null : fileName;
                if (recordingFile != null) File.WriteAllBytes(recordingFile, new byte[0]);
                return 0;
            }

            public override int JoinFilterGraph(IFilterGraph pGraph, string pName)
            {
                if (pGraph == null)
                {
                    while (frames.Count > 0) Gdi.Delete(frames.Dequeue());
                    recordingFile = null;
                }
                return base.JoinFilterGraph(pGraph, pName);
            }
        }

        private static class Gdi
        {
            [DllImport("gdi32.dll")] private static extern bool DeleteObject(IntPtr hObject);
            [DllImport("gdiplus.dll")] private static extern int GdipDisposeImage(IntPtr image);

            /// <summary>Under Mono an HBITMAP is a GDI+ image.</summary>
            internal static void Delete(IntPtr hbitmap)
            {
                if (Type.GetType("Mono.Runtime") != null) GdipDisposeImage(hbitmap); else DeleteObject(hbitmap);
            }
        }
    }
}

namespace DatasteadDirectShow
{
    using Datastead;
    using RTSPConfigParam = Datastead.RTSPFilter.RTSPConfigParam;

    /// <summary>Sets the source filter's parameters and runs its actions; each call answers an HRESULT.</summary>
    public class DatasteadRTSPSourceConfigHelper
    {
        private readonly RTSPFilter.DatasteadRtspRtmpSourceFilter filter;

        public DatasteadRTSPSourceConfigHelper(IBaseFilter sourceFilter)
        {
            filter = (RTSPFilter.DatasteadRtspRtmpSourceFilter)sourceFilter;
        }

        public int SetBool(RTSPConfigParam param, bool value) { filter.Settings[param] = value; return 0; }
        public int SetInt(RTSPConfigParam param, int value) { filter.Settings[param] = value; return 0; }
        public int SetStr(RTSPConfigParam param, string value)
        {
            filter.Settings[param] = value;
            return param == RTSPConfigParam.RTSP_Source_RecordingFileName_str ? filter.RecordToNewFile(value) : 0;
        }

        public int Action(RTSPConfigParam action, string value)
        {
            switch (action)
            {
                case RTSPConfigParam.RTSP_Action_OpenURLAsync: return filter.OpenURL(value);
                case RTSPConfigParam.RTSP_Action_CaptureFrame: return filter.CaptureFrame();
                case RTSPConfigParam.RTSP_Action_RecordToNewFileNow: return filter.RecordToNewFile(value);
                default: return unchecked((int)0x80004001); // E_NOTIMPL
            }
        }
    }
}
