// Stand-in for DirectShowLib (DirectShow for .NET), which no registry serves and which needs Windows' DirectShow.
// It holds only the members that 033 RtspMediaControl, 035 VideoCaptureLib, 038 TripCon and 039 TripconConsole
// call. It is no media engine: the devices are test devices (a camera giving frames of a plain pattern, a
// microphone), the "DV Video Encoder" codes frames as JPEG, the AVI mux writes the coded frames one after another,
// and the video window shows nothing. Graph events are posted to the notify window as DirectShow does.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace DirectShowLib
{
    public static class FilterCategory
    {
        public static readonly Guid VideoInputDevice = new Guid("860BB310-5D01-11d0-BD3B-00A0C911CE86");
        public static readonly Guid AudioInputDevice = new Guid("33D9A762-90C8-11d0-BD43-00A0C911CE86");
        public static readonly Guid VideoCompressorCategory = new Guid("33D9A760-90C8-11d0-BD43-00A0C911CE86");
        public static readonly Guid AudioCompressorCategory = new Guid("33D9A761-90C8-11d0-BD43-00A0C911CE86");
    }

    public static class MediaType
    {
        public static readonly Guid Video = new Guid("73646976-0000-0010-8000-00AA00389B71");
        public static readonly Guid Audio = new Guid("73647561-0000-0010-8000-00AA00389B71");
    }

    public static class MediaSubType
    {
        public static readonly Guid RGB24 = new Guid("e436eb7d-524f-11ce-9f53-0020af0ba770");
        public static readonly Guid Avi = new Guid("e436eb88-524f-11ce-9f53-0020af0ba770");
    }

    public static class FormatType
    {
        public static readonly Guid VideoInfo = new Guid("05589f80-c356-11ce-bf01-00aa0055595a");
    }

    public static class PinCategory
    {
        public static readonly Guid Capture = new Guid("fb6c4281-0353-11d1-905f-0000c0cc16ba");
        public static readonly Guid Preview = new Guid("fb6c4282-0353-11d1-905f-0000c0cc16ba");
    }

    [Flags]
    public enum WindowStyle { ClipChildren = 0x02000000, ClipSiblings = 0x04000000, Child = 0x40000000 }

    public enum OABool { False = 0, True = -1 }

    public enum EventCode { Complete = 0x01, UserAbort = 0x02, ErrorAbort = 0x03 }

    public class AMMediaType
    {
        public Guid majorType;
        public Guid subType;
        public Guid formatType;
        public int formatSize;
        public IntPtr formatPtr;
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct BitmapInfoHeader
    {
        public int Size;
        public int Width;
        public int Height;
        public short Planes;
        public short BitCount;
        public int Compression;
        public int ImageSize;
        public int XPelsPerMeter;
        public int YPelsPerMeter;
        public int ClrUsed;
        public int ClrImportant;
    }

    [StructLayout(LayoutKind.Sequential)]
    public class VideoInfoHeader
    {
        public Rectangle SrcRect;
        public Rectangle TargetRect;
        public int BitRate;
        public int BitErrorRate;
        public long AvgTimePerFrame;
        public BitmapInfoHeader BmiHeader;
    }

    public static class DsError
    {
        public static void ThrowExceptionForHR(int hr)
        {
            if (hr < 0)
                throw new COMException("DirectShow call failed (0x" + hr.ToString("X8") + ")", hr);
        }
    }

    public static class DsUtils
    {
        public static void FreeAMMediaType(AMMediaType mt)
        {
            if (mt != null && mt.formatPtr != IntPtr.Zero)
            {
                Marshal.FreeCoTaskMem(mt.formatPtr);
                mt.formatPtr = IntPtr.Zero;
                mt.formatSize = 0;
            }
        }
    }

    /// <summary>A device of one filter category; its moniker makes the device's filter.</summary>
    public class DsDevice : IDisposable
    {
        private readonly DeviceMoniker mon;

        internal DsDevice(Guid category, string name) { mon = new DeviceMoniker(category, name); }

        public string Name { get { return mon.Name; } }
        public IMoniker Mon { get { return mon; } }

        /// <summary>The devices this machine offers for a category: the test devices and the stand-in codecs.</summary>
        public static DsDevice[] GetDevicesOfCat(Guid category)
        {
            var names = new List<string>();
            if (category == FilterCategory.VideoInputDevice) names.Add(TestCamera.DeviceName);
            if (category == FilterCategory.AudioInputDevice) names.Add(TestMicrophone.DeviceName);
            if (category == FilterCategory.VideoCompressorCategory) names.Add(JpegVideoEncoder.DeviceName);
            if (category == FilterCategory.AudioCompressorCategory) names.Add(AudioEncoder.DeviceName);
            return names.ConvertAll(n => new DsDevice(category, n)).ToArray();
        }

        public void Dispose() { }
        public override string ToString() { return Name; }
    }

    internal class DeviceMoniker : IMoniker
    {
        internal readonly Guid Category;
        internal readonly string Name;
        internal DeviceMoniker(Guid category, string name) { Category = category; Name = name; }

        internal IBaseFilter CreateFilter()
        {
            if (Name == TestCamera.DeviceName) return new TestCamera();
            if (Name == TestMicrophone.DeviceName) return new TestMicrophone();
            if (Name == JpegVideoEncoder.DeviceName) return new JpegVideoEncoder();
            return new AudioEncoder();
        }

        public void BindToObject(IBindCtx pbc, IMoniker pmkToLeft, ref Guid riidResult, out object ppvResult) { ppvResult = CreateFilter(); }
        public int IsEqual(IMoniker pmkOtherMoniker)
        {
            var other = pmkOtherMoniker as DeviceMoniker;
            return other != null && other.Category == Category && other.Name == Name ? 0 : 1;
        }
        public void GetDisplayName(IBindCtx pbc, IMoniker pmkToLeft, out string ppszDisplayName) { ppszDisplayName = "@device:" + Category + ":" + Name; }
        public void GetClassID(out Guid pClassID) { pClassID = Category; }
        public void BindToStorage(IBindCtx pbc, IMoniker pmkToLeft, ref Guid riid, out object ppvObj) { throw new NotImplementedException(); }
        public void CommonPrefixWith(IMoniker pmkOther, out IMoniker ppmkPrefix) { throw new NotImplementedException(); }
        public void ComposeWith(IMoniker pmkRight, bool fOnlyIfNotGeneric, out IMoniker ppmkComposite) { throw new NotImplementedException(); }
        public void Enum(bool fForward, out IEnumMoniker ppenumMoniker) { throw new NotImplementedException(); }
        public void GetSizeMax(out long pcbSize) { throw new NotImplementedException(); }
        public void GetTimeOfLastChange(IBindCtx pbc, IMoniker pmkToLeft, out System.Runtime.InteropServices.ComTypes.FILETIME pFileTime) { throw new NotImplementedException(); }
        public void Hash(out int pdwHash) { pdwHash = Name.GetHashCode(); }
        public void Inverse(out IMoniker ppmk) { throw new NotImplementedException(); }
        public int IsDirty() { return 1; }
        public int IsRunning(IBindCtx pbc, IMoniker pmkToLeft, IMoniker pmkNewlyRunning) { return 1; }
        public int IsSystemMoniker(out int pdwMksys) { pdwMksys = 0; return 1; }
        public void Load(IStream pStm) { throw new NotImplementedException(); }
        public void ParseDisplayName(IBindCtx pbc, IMoniker pmkToLeft, string pszDisplayName, out int pchEaten, out IMoniker ppmkOut) { throw new NotImplementedException(); }
        public void Reduce(IBindCtx pbc, int dwReduceHowFar, ref IMoniker ppmkToLeft, out IMoniker ppmkReduced) { throw new NotImplementedException(); }
        public void RelativePathTo(IMoniker pmkOther, out IMoniker ppmkRelPath) { throw new NotImplementedException(); }
        public void Save(IStream pStm, bool fClearDirty) { throw new NotImplementedException(); }
    }

    // ---- interfaces -------------------------------------------------------------------------------------------

    /// <summary>A filter. The graph joins it on AddFilter and runs and stops it with the graph.</summary>
    public interface IBaseFilter
    {
        int JoinFilterGraph(IFilterGraph pGraph, string pName);
        int Run(long tStart);
        int Stop();
    }

    /// <summary>A filter that takes frames from an upstream filter (encoder, grabber, mux).</summary>
    internal interface IFrameSink
    {
        void Connect(IBaseFilter source, Guid mediaType);
    }

    public interface IFilterGraph
    {
        int AddFilter(IBaseFilter pFilter, string pName);
        int RemoveFilter(IBaseFilter pFilter);
    }

    public interface IGraphBuilder : IFilterGraph { }

    public interface IFilterGraph2 : IGraphBuilder
    {
        int AddSourceFilterForMoniker(IMoniker pMoniker, IBindCtx pCtx, string lpcwstrFilterName, out IBaseFilter ppFilter);
    }

    public interface ICaptureGraphBuilder2
    {
        int SetFiltergraph(IGraphBuilder pfg);
        int SetOutputFileName(Guid pType, string lpstrFile, out IBaseFilter ppbf, out IFileSinkFilter ppSink);
        int RenderStream(Guid? pCategory, Guid? pType, object pSource, IBaseFilter pfCompressor, IBaseFilter pfRenderer);
    }

    public interface IMediaControl
    {
        int Run();
        int Stop();
    }

    public interface IMediaEvent
    {
        int GetEventHandle(out IntPtr hEvent);
        int GetEvent(out EventCode lEventCode, out IntPtr lParam1, out IntPtr lParam2, int msTimeout);
        int FreeEventParams(EventCode lEvCode, IntPtr lParam1, IntPtr lParam2);
    }

    public interface IMediaEventEx : IMediaEvent
    {
        int SetNotifyWindow(IntPtr hwnd, int lMsg, IntPtr lInstanceData);
    }

    /// <summary>What a filter reports its events to (the graph).</summary>
    public interface IMediaEventSink
    {
        int Notify(EventCode evCode, IntPtr EventParam1, IntPtr EventParam2);
    }

    public interface IMediaPosition
    {
        int put_CurrentPosition(double llTime);
    }

    public interface IVideoWindow
    {
        int put_Owner(IntPtr Owner);
        int put_WindowStyle(WindowStyle WindowStyle);
        int put_Visible(OABool Visible);
        int SetWindowPosition(int Left, int Top, int Width, int Height);
        int NotifyOwnerMessage(IntPtr hwnd, int Msg, IntPtr wParam, IntPtr lParam);
    }

    public interface IFileSinkFilter
    {
        int SetFileName(string pszFileName, AMMediaType pmt);
    }

    public interface ISampleGrabber
    {
        int SetMediaType(AMMediaType pType);
        int GetConnectedMediaType(AMMediaType pType);
        int SetBufferSamples(bool BufferThem);
        int GetCurrentBuffer(ref int pBufferSize, IntPtr pBuffer);
    }

    // ---- the graph --------------------------------------------------------------------------------------------

    public class FilterGraph : IFilterGraph2, IMediaControl, IMediaEventEx, IMediaEventSink, IMediaPosition, IVideoWindow
    {
        internal const int S_OK = 0, S_FALSE = 1, E_ABORT = unchecked((int)0x80004004), E_FAIL = unchecked((int)0x80004005);
        private readonly List<IBaseFilter> filters = new List<IBaseFilter>();
        private readonly Queue<Tuple<EventCode, IntPtr, IntPtr>> events = new Queue<Tuple<EventCode, IntPtr, IntPtr>>();
        private readonly ManualResetEvent eventSignal = new ManualResetEvent(false);
        private IntPtr notifyWindow = IntPtr.Zero;
        private int notifyMessage;
        private IntPtr notifyData;
        private bool running;

        public int AddFilter(IBaseFilter pFilter, string pName)
        {
            if (pFilter == null) return unchecked((int)0x80004003);
            if (!filters.Contains(pFilter)) filters.Add(pFilter);
            return pFilter.JoinFilterGraph(this, pName);
        }

        public int RemoveFilter(IBaseFilter pFilter)
        {
            filters.Remove(pFilter);
            return pFilter.JoinFilterGraph(null, null);
        }

        public int AddSourceFilterForMoniker(IMoniker pMoniker, IBindCtx pCtx, string lpcwstrFilterName, out IBaseFilter ppFilter)
        {
            object filter;
            Guid iid = typeof(IBaseFilter).GUID;
            pMoniker.BindToObject(pCtx, null, ref iid, out filter);
            ppFilter = (IBaseFilter)filter;
            return AddFilter(ppFilter, lpcwstrFilterName);
        }

        public int Run()
        {
            long start = DateTime.Now.Ticks;
            foreach (IBaseFilter f in filters.ToArray()) DsError.ThrowExceptionForHR(f.Run(start));
            running = true;
            return S_OK;
        }

        public int Stop()
        {
            if (running)
                foreach (IBaseFilter f in filters.ToArray()) f.Stop();
            running = false;
            return S_OK;
        }

        public int GetEventHandle(out IntPtr hEvent) { hEvent = eventSignal.SafeWaitHandle.DangerousGetHandle(); return S_OK; }

        public int GetEvent(out EventCode lEventCode, out IntPtr lParam1, out IntPtr lParam2, int msTimeout)
        {
            lock (events)
            {
                if (events.Count == 0)
                {
                    lEventCode = 0; lParam1 = IntPtr.Zero; lParam2 = IntPtr.Zero;
                    return E_ABORT;
                }
                var ev = events.Dequeue();
                if (events.Count == 0) eventSignal.Reset();
                lEventCode = ev.Item1; lParam1 = ev.Item2; lParam2 = ev.Item3;
                return S_OK;
            }
        }

        public int FreeEventParams(EventCode lEvCode, IntPtr lParam1, IntPtr lParam2) { return S_OK; }

        public int SetNotifyWindow(IntPtr hwnd, int lMsg, IntPtr lInstanceData)
        {
            notifyWindow = hwnd; notifyMessage = lMsg; notifyData = lInstanceData;
            return S_OK;
        }

        public int Notify(EventCode evCode, IntPtr EventParam1, IntPtr EventParam2)
        {
            lock (events)
            {
                events.Enqueue(Tuple.Create(evCode, EventParam1, EventParam2));
                eventSignal.Set();
            }
            if (notifyWindow != IntPtr.Zero) WindowMessage.Post(notifyWindow, notifyMessage, IntPtr.Zero, notifyData);
            return S_OK;
        }

        public int put_CurrentPosition(double llTime) { return S_OK; }

        public int put_Owner(IntPtr Owner) { return S_OK; }
        public int put_WindowStyle(WindowStyle WindowStyle) { return S_OK; }
        public int put_Visible(OABool Visible) { return S_OK; }
        public int SetWindowPosition(int Left, int Top, int Width, int Height) { return S_OK; }
        public int NotifyOwnerMessage(IntPtr hwnd, int Msg, IntPtr wParam, IntPtr lParam) { return S_OK; }
    }

    public class CaptureGraphBuilder2 : ICaptureGraphBuilder2
    {
        private IGraphBuilder graph;

        public int SetFiltergraph(IGraphBuilder pfg) { graph = pfg; return FilterGraph.S_OK; }

        public int SetOutputFileName(Guid pType, string lpstrFile, out IBaseFilter ppbf, out IFileSinkFilter ppSink)
        {
            var mux = new FrameFileMux();
            mux.SetFileName(lpstrFile, null);
            ppbf = mux; ppSink = mux;
            return graph.AddFilter(mux, "Mux");
        }

        /// <summary>Connects source -> compressor -> renderer; without a renderer the stream is a preview, which shows nothing here.</summary>
        public int RenderStream(Guid? pCategory, Guid? pType, object pSource, IBaseFilter pfCompressor, IBaseFilter pfRenderer)
        {
            var source = pSource as IBaseFilter;
            if (source == null) return FilterGraph.E_FAIL;
            Guid type = pType ?? (source is TestMicrophone ? MediaType.Audio : MediaType.Video);
            IBaseFilter upstream = source;
            if (pfCompressor != null) { ((IFrameSink)pfCompressor).Connect(upstream, type); upstream = pfCompressor; }
            if (pfRenderer != null) ((IFrameSink)pfRenderer).Connect(upstream, type);
            return FilterGraph.S_OK;
        }
    }

    // ---- filters ----------------------------------------------------------------------------------------------

    public abstract class FilterBase : IBaseFilter
    {
        protected IFilterGraph Graph;
        protected bool Running;
        public virtual int JoinFilterGraph(IFilterGraph pGraph, string pName) { Graph = pGraph; return FilterGraph.S_OK; }
        public virtual int Run(long tStart) { Running = true; return FilterGraph.S_OK; }
        public virtual int Stop() { Running = false; return FilterGraph.S_OK; }
    }

    /// <summary>The test camera: 160x120 RGB24 frames of a plain pattern, 5 a second.</summary>
    internal class TestCamera : FilterBase
    {
        internal const string DeviceName = "Test Camera";
        internal const int Width = 160, Height = 120, FramesPerSecond = 5;
        private long startTicks = DateTime.Now.Ticks;

        public override int Run(long tStart) { startTicks = tStart; return base.Run(tStart); }

        internal int FrameNumberAt(long ticks) { return (int)((ticks - startTicks) * FramesPerSecond / TimeSpan.TicksPerSecond); }

        /// <summary>Colour bars that move one bar on with each frame.</summary>
        internal static Bitmap Frame(int number)
        {
            Color[] bars = { Color.White, Color.Yellow, Color.Cyan, Color.Lime, Color.Magenta, Color.Red, Color.Blue, Color.Black };
            var bmp = new Bitmap(Width, Height, PixelFormat.Format24bppRgb);
            using (Graphics g = Graphics.FromImage(bmp))
                for (int i = 0; i < bars.Length; i++)
                    using (var b = new SolidBrush(bars[(i + number) % bars.Length]))
                        g.FillRectangle(b, i * Width / bars.Length, 0, Width / bars.Length, Height);
            return bmp;
        }

        internal static byte[] Rgb24(Bitmap bmp)
        {
            BitmapData data = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb);
            try
            {
                var bytes = new byte[data.Stride * bmp.Height];
                Marshal.Copy(data.Scan0, bytes, 0, bytes.Length);
                return bytes;
            }
            finally { bmp.UnlockBits(data); }
        }
    }

    /// <summary>The test microphone: silence.</summary>
    internal class TestMicrophone : FilterBase
    {
        internal const string DeviceName = "Test Microphone";
    }

    /// <summary>The "DV Video Encoder" of this machine: codes each frame as JPEG.</summary>
    internal class JpegVideoEncoder : FilterBase, IFrameSink
    {
        internal const string DeviceName = "DV Video Encoder";
        internal IBaseFilter Source;
        public void Connect(IBaseFilter source, Guid mediaType) { Source = source; }

        internal static byte[] Encode(Bitmap frame)
        {
            using (var ms = new MemoryStream()) { frame.Save(ms, ImageFormat.Jpeg); return ms.ToArray(); }
        }
    }

    /// <summary>The "WM Speech Encoder DMO" of this machine: passes the (silent) sound on.</summary>
    internal class AudioEncoder : FilterBase, IFrameSink
    {
        internal const string DeviceName = "WM Speech Encoder DMO";
        public void Connect(IBaseFilter source, Guid mediaType) { }
    }

    /// <summary>Mux and file writer in one: on Stop it writes the coded frames of the time it ran, one after another.</summary>
    internal class FrameFileMux : FilterBase, IFrameSink, IFileSinkFilter
    {
        private string fileName;
        private JpegVideoEncoder video;
        private long startTicks;

        public int SetFileName(string pszFileName, AMMediaType pmt) { fileName = pszFileName; return FilterGraph.S_OK; }
        public void Connect(IBaseFilter source, Guid mediaType) { if (mediaType == MediaType.Video) video = source as JpegVideoEncoder; }

        public override int Run(long tStart) { startTicks = tStart; File.WriteAllBytes(fileName, new byte[0]); return base.Run(tStart); }

        public override int Stop()
        {
            if (Running && video != null && video.Source is TestCamera)
            {
                var camera = (TestCamera)video.Source;
                int frames = Math.Max(1, camera.FrameNumberAt(DateTime.Now.Ticks));
                using (var fs = new FileStream(fileName, FileMode.Create))
                    for (int i = 0; i < frames; i++)
                        using (Bitmap frame = TestCamera.Frame(i))
                        {
                            byte[] coded = JpegVideoEncoder.Encode(frame);
                            fs.Write(coded, 0, coded.Length);
                        }
            }
            return base.Stop();
        }
    }

    public class SampleGrabber : FilterBase, ISampleGrabber, IFrameSink
    {
        private AMMediaType wanted;
        private TestCamera source;
        private bool buffer;

        public void Connect(IBaseFilter src, Guid mediaType) { source = src as TestCamera; }

        public int SetMediaType(AMMediaType pType) { wanted = pType == null ? null : new AMMediaType { majorType = pType.majorType, subType = pType.subType, formatType = pType.formatType }; return FilterGraph.S_OK; }
        public int SetBufferSamples(bool BufferThem) { buffer = BufferThem; return FilterGraph.S_OK; }

        public int GetConnectedMediaType(AMMediaType pType)
        {
            if (source == null) return unchecked((int)0x80040209); // not connected
            var vih = new VideoInfoHeader();
            vih.SrcRect = vih.TargetRect = new Rectangle(0, 0, TestCamera.Width, TestCamera.Height);
            vih.AvgTimePerFrame = TimeSpan.TicksPerSecond / TestCamera.FramesPerSecond;
            vih.BmiHeader.Size = Marshal.SizeOf(typeof(BitmapInfoHeader));
            vih.BmiHeader.Width = TestCamera.Width;
            vih.BmiHeader.Height = TestCamera.Height;
            vih.BmiHeader.Planes = 1;
            vih.BmiHeader.BitCount = 24;
            vih.BmiHeader.ImageSize = TestCamera.Width * 3 * TestCamera.Height;
            pType.majorType = MediaType.Video;
            pType.subType = MediaSubType.RGB24;
            pType.formatType = FormatType.VideoInfo;
            pType.formatSize = Marshal.SizeOf(typeof(VideoInfoHeader));
            pType.formatPtr = Marshal.AllocCoTaskMem(pType.formatSize);
            Marshal.StructureToPtr(vih, pType.formatPtr, false);
            return FilterGraph.S_OK;
        }

        /// <summary>With a zero buffer it tells the size; else it copies the camera's current frame.</summary>
        public int GetCurrentBuffer(ref int pBufferSize, IntPtr pBuffer)
        {
            if (source == null || !buffer || !Running) return unchecked((int)0x80040227); // wrong state
            int size = TestCamera.Width * 3 * TestCamera.Height;
            if (pBuffer == IntPtr.Zero) { pBufferSize = size; return FilterGraph.S_OK; }
            using (Bitmap frame = TestCamera.Frame(source.FrameNumberAt(DateTime.Now.Ticks)))
            {
                byte[] bytes = TestCamera.Rgb24(frame);
                Marshal.Copy(bytes, 0, pBuffer, Math.Min(pBufferSize, bytes.Length));
            }
            return FilterGraph.S_OK;
        }
    }

    /// <summary>Posts a message to a window: user32 on Windows, the Windows Forms driver's own queue under Mono.</summary>
    public static class WindowMessage
    {
        [DllImport("user32.dll")]
        private static extern bool PostMessage(IntPtr hWnd, int Msg, IntPtr wParam, IntPtr lParam);

        public static void Post(IntPtr hwnd, int msg, IntPtr wParam, IntPtr lParam)
        {
            Assembly forms = typeof(System.Windows.Forms.Control).Assembly;
            Type xplat = forms.GetType("System.Windows.Forms.XplatUI");
            if (xplat == null) { PostMessage(hwnd, msg, wParam, lParam); return; }
            Type msgType = forms.GetType("System.Windows.Forms.Msg");
            MethodInfo post = xplat.GetMethod("PostMessage", BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic, null,
                new[] { typeof(IntPtr), msgType, typeof(IntPtr), typeof(IntPtr) }, null);
            post.Invoke(null, new object[] { hwnd, System.Enum.ToObject(msgType, msg), wParam, lParam });
        }
    }
}
