/*
 * Shows an RTSP video stream inside a WinForms control and reports its state through events.
 * connect stores the URL and opens it through m_Graph, which wraps a DirectShow graph around the
 * Datastead source filter and raises connect, error, snapshot and recording events back here. Once
 * connected, a background worker asks four times a second, on the UI thread, for a timestamped
 * frame capture; each captured HBITMAP comes back through m_Graph_OnSnapshotCreated, is shown in
 * pic and refreshes lastSnapshot. If no image has been shown for over 5000 ms, or m_Graph reports
 * an error, the control disconnects and opens the URL again. Recording points the filter's output
 * from "nul.mp4" to a temp file and counts a half-second timer down from the requested seconds,
 * pointing it back when the count reaches zero.
 */
using OBLEVIO.RtspMediaControl.Rtsp;
using System;
using System.Windows.Forms;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Threading;
using System.Drawing;
using System.Timers;
using System.ComponentModel;
using System.IO;
using DirectShowLib;
using DatasteadDirectShow;
using RTSPConfigParam = Datastead.RTSPFilter.RTSPConfigParam;

namespace OBLEVIO.RtspMediaControl
{
    public partial class RtspMediaControlLib : UserControl
    {
        /// <summary>
        /// Graph wrapper created once in the constructor; every stream, snapshot and recording
        /// action goes through it.
        /// </summary>
        private RtspGraph m_Graph;
        private BackgroundWorker worker;
        /// <summary>
        /// Largest gap in ms that the worker has seen between now and lastSnapshot; it is logged
        /// only when it grows and reset to 0 by disconnect.
        /// </summary>
        private double ageOfOldestSnapshot = 0;
        /// <summary>
        /// Set by startRecord and cleared only when m_Graph reports the recording complete, so a
        /// second startRecord in between does nothing.
        /// </summary>
        private bool recording = false;
        private System.Timers.Timer tmrRecord;
        /// <summary>
        /// Milliseconds of recording left: startRecord(int) adds duration * 1000 and each timer
        /// tick subtracts 500, clamped at 0.
        /// </summary>
        private int remaining = 0;
        
        /// <summary>
        /// Used by the worker loop, which keeps running only while handleMainthread has at least
        /// one child window.
        /// </summary>
        [DllImport("user32.dll", SetLastError = true)]
        private static extern IntPtr FindWindowEx(IntPtr hwndParent, IntPtr hwndChildAfter, string lpszClass, string lpszWindow);

        public event EventHandler OnDeviceDisconnected;
        public event EventHandler OnDeviceConnected;
        public event EventHandler OnButtonResizeClicked;
        public event StringEventHandler OnError;
        public event VideoDataEventHandler OnVideoRecordingCompleted;
        public event ImageCreatedEventHandler OnSnapshotCreated;
        public event VideoRecordTimerElapsedEventHandler OnVideoRecordingTimerElapsed;
        private string url = string.Empty;
        public string name = string.Empty;
        private IntPtr handleMainthread = IntPtr.Zero;
        /// <summary>
        /// MaxValue until the first image is shown: Now minus MaxValue is a negative span, so the
        /// 5000 ms age check cannot trigger before a first frame arrives.
        /// </summary>
        private DateTime lastSnapshot = DateTime.MaxValue;
        /// <summary>
        /// HBITMAP from the latest snapshot event; getSnapshot builds its Bitmap from it.
        /// </summary>
        private IntPtr lastImageHandle = IntPtr.Zero;
        private Object lockobj = new Object();
        /// <summary>
        /// RecordingTime rejects values below this; recordingTime starts at 20.
        /// </summary>
        private int minRecordingTime = 5;
        private int recordingTime = 20;

        public RtspMediaControlLib()
        {
            InitializeComponent();
            // Reading Handle creates the control's window if it doesn't exist yet, so the graph is
            // given a real window handle.
            this.m_Graph = new RtspGraph(this.Handle);
            this.m_Graph.m_AddToLog = this.AddToLog;
            this.m_Graph.OnSnapshotCreated += m_Graph_OnSnapshotCreated;
            this.m_Graph.OnError += m_Graph_OnError;
            this.m_Graph.OnDeviceConnected += m_Graph_OnDeviceConnected;
            this.m_Graph.OnDeviceDisconnected += m_Graph_OnDeviceDisconnected;
            this.m_Graph.OnVideoRecordingCompleted += m_Graph_OnVideoRecordingCompleted;
            // The video window follows the control's size once the graph exists.
            this.Resize += new EventHandler(this.Form1_Resize);
        }

        /// <summary>
        /// The debugger steps over this method, which runs for every window message.
        /// </summary>
        [DebuggerStepThrough]
        protected override void WndProc(ref Message m)
        {
            // Exceptions are logged and swallowed so base.WndProc still runs for every message.
            try
            {
                if (m.Msg == 0x8001)
                {
                    m_Graph.HandleGraphEvent();
                }

                // Every message is also passed to the video window; the null checks cover messages
                // that arrive before m_Graph or its window exist.
                if (this.m_Graph != null && this.m_Graph.m_videoWindow != null)
                {
                    this.m_Graph.m_videoWindow.NotifyOwnerMessage(m.HWnd, m.Msg, m.WParam, m.LParam);
                }
            }
            catch (Exception ex)
            {
                this.AddToLog(ex.Message);
            }
            base.WndProc(ref m);
        }

        /// <summary>
        /// Besides the console, every log line, including plain progress messages, is raised
        /// through OnError with the URL prefixed.
        /// </summary>
        private void AddToLog(string LogString)
        {
            string MessageString = String.Format("RtspMediaControlLib (url='{0}')\n{1}", url, LogString);
            if (this.OnError != null)
            {
                this.OnError.Invoke(this, new StringEventArgs(MessageString));
            }
            Console.WriteLine(MessageString);
        }

        private bool OpenURL()
        {
            // Names the step that failed so the catch block can report it.
            String sLastStep = "";

            // Sets the application's culture to invariant for everything that follows, not only
            // for this call.
            System.Windows.Forms.Application.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture;

            try
            {
                this.AddToLog("Connecting asynchrnously to " + url);

                m_Graph.GetInterfaces(this.Handle);

                int hr = m_Graph.m_captureGraphBuilder.SetFiltergraph(m_Graph.m_graphBuilder);
                sLastStep = "set filter graph";
                DsError.ThrowExceptionForHR(hr);

                sLastStep = "create filter instance. If project is built with \"Any\" as target platform, so it will run the x86 filter on a 32bit OS and the x64 filter on a 64bit OS, verify that you have registered the corresponding filter.";
                // Mono has no COM activation by CLSID: the filter's class is made directly.
                m_Graph.m_DatasteadRTSPSource = (IBaseFilter)Activator.CreateInstance(typeof(Datastead.RTSPFilter.DatasteadRtspRtmpSourceFilter));
                DsError.ThrowExceptionForHR(m_Graph.m_graphBuilder.AddFilter(m_Graph.m_DatasteadRTSPSource, "Datastead RTSP/RTMP DirectShow Source"));

                m_Graph.QueryFilterInterfaces();
                // Video is enabled and recorded while audio is off; overlay id 1 starts with empty
                // text and createSnapshotInMemory later rewrites the same id.
                m_Graph.m_DatasteadRTSPConfigHelper.SetBool(RTSPConfigParam.RTSP_VideoStream_Enabled_bool, true);
                m_Graph.m_DatasteadRTSPConfigHelper.SetBool(RTSPConfigParam.RTSP_AudioStream_Enabled_bool, false);
                m_Graph.m_DatasteadRTSPConfigHelper.SetBool(RTSPConfigParam.RTSP_AudioStream_Recorded_bool, false);
                m_Graph.m_DatasteadRTSPConfigHelper.SetBool(RTSPConfigParam.RTSP_VideoStream_Recorded_bool, true);
                m_Graph.m_DatasteadRTSPConfigHelper.SetStr(RTSPConfigParam.RTSP_VideoStream_ConfigureTextOverlay_str, "|overlayid=1|text=|fontsize=20|x=0|y=0");
                m_Graph.m_DatasteadRTSPConfigHelper.SetInt(RTSPConfigParam.RTSP_Source_RTSPTransport_int, 0);
                
                // Recording starts out going to "nul.mp4"; startRecord switches to a real file and
                // stopRecord switches back.
                hr = m_Graph.m_DatasteadRTSPConfigHelper.SetStr(RTSPConfigParam.RTSP_Source_RecordingFileName_str, "nul.mp4");
                sLastStep = "set recording file name";
                DsError.ThrowExceptionForHR(hr);

                // The open is asynchronous and this returns before the stream is up; the snapshot
                // worker only starts in m_Graph_OnDeviceConnected.
                hr = m_Graph.m_DatasteadRTSPConfigHelper.Action(RTSPConfigParam.RTSP_Action_OpenURLAsync, url);
                sLastStep = "action open URL";
                DsError.ThrowExceptionForHR(hr);
                Thread.Sleep(250);
            }
            catch
            {
                this.AddToLog(String.Format("OpenURL() failed at step '{0}'", sLastStep));
                this.AddToLog(String.Format("URL={0}", url));
                // On any failure the graph interfaces are closed so no half-built graph is left
                // behind.
                m_Graph.CloseInterfaces();
                return false;
            }
            return true;
        }

        /// <summary>
        /// Each connect event starts a fresh worker and stores it in the worker field that
        /// disconnect waits on.
        /// </summary>
        private void m_Graph_OnDeviceConnected(object sender, EventArgs e)
        {
            this.worker = new BackgroundWorker();
            this.worker.WorkerSupportsCancellation = true;
            this.worker.DoWork += new DoWorkEventHandler(worker_DoWork);
            this.worker.RunWorkerAsync();

            if (this.OnDeviceConnected != null)
            {
                this.OnDeviceConnected.Invoke(this, e);
            }
        }

        private void worker_DoWork(object sender, DoWorkEventArgs e)
        {
            bool reconnect = false;
            double ageMillis = 0;

            // Loops every 250 ms until the stream goes stale, cancellation is requested, or
            // handleMainthread has no child window left.
            do
            {
                try
                {
                    DateTime n = DateTime.Now;
                    TimeSpan ts = n.Subtract(this.lastSnapshot);
                    ageMillis = ts.TotalMilliseconds;
                    if (ageMillis > this.ageOfOldestSnapshot)
                    {
                        this.ageOfOldestSnapshot = ageMillis;
                        this.AddToLog(String.Format("age of oldest snapshot is {0} ms", this.ageOfOldestSnapshot));
                    }
                    // Example: the last image was shown at 12:00:00.000 and the check runs at
                    // 12:00:05.250, so ageMillis is 5250 and the loop leaves to reconnect.
                    if (ageMillis > 5000)
                    {
                        reconnect = true;
                        break;  // out of loop
                    }
                    // Invoke runs the capture request on the UI thread and blocks this worker
                    // until it returns.
                    this.Invoke(new ParamlessVoidHandler(createSnapshotInMemory));
                }
                catch (ObjectDisposedException)
                {
                }
                catch (Exception)
                {
                }
                // Set by CancelAsync in disconnect; checked after every pass, including one that
                // threw.
                if (worker.CancellationPending)
                {
                    e.Cancel = true;
                    break; // out of loop
                }
                Thread.Sleep(250);
            }
            while (FindWindowEx(this.handleMainthread, IntPtr.Zero, null, null).ToInt32() != 0);

            // Clearing the field is what ends disconnect's wait loop.
            this.worker.Dispose();
            this.worker = null;

            if (reconnect)
            {
                this.AddToLog(String.Format("the last snapshot is too old ({0} ms) - trying reconnect", ageMillis));
                // Runs on the UI thread after the worker has cleared itself, so the disconnect
                // inside reconnect finds no worker to wait for.
                this.Invoke(new ParamlessVoidHandler(this.reconnect));
            }
        }

        private void m_Graph_OnDeviceDisconnected(object sender, EventArgs e)
        {
            if (this.OnDeviceDisconnected != null)
            {
                this.OnDeviceDisconnected.Invoke(this, e);
            }
        }

        /// <summary>
        /// Every error reported by the graph is forwarded and then answered with a full reconnect.
        /// </summary>
        private void m_Graph_OnError(object sender, StringEventArgs args)
        {
            if (this.OnError != null)
            {
                this.OnError.Invoke(this, args);
            }
            reconnect();
        }

        /// <summary>
        /// Subscribers get the raw HBITMAP first; the Bitmap is then built on the calling thread
        /// and handed to setImage on the UI thread.
        /// </summary>
        private void m_Graph_OnSnapshotCreated(object sender, ImageCreatedEventArgs e)
        {
            this.lastImageHandle = e.HBitmap;
            if (this.OnSnapshotCreated != null)
            {
                this.OnSnapshotCreated.Invoke(this, e);
            }
            lock (this.lockobj)
            {
                UpdateImageHandler update = new UpdateImageHandler(setImage);
                this.Invoke(update, new object[] { getImage(this.lastImageHandle) });
            }
        }

        private delegate void ParamlessVoidHandler();

        private delegate void UpdateImageHandler(Image img);
        /// <summary>
        /// The old image is disposed before the new one is assigned; a null image changes nothing
        /// and does not refresh lastSnapshot, so failed conversions count toward the 5000 ms
        /// timeout.
        /// </summary>
        private void setImage(Image img)
        {
            if (img != null)
            {
                if (this.pic.Image != null)
                {
                    this.pic.Image.Dispose();
                }
                try
                {
                    this.pic.Image = img;
                }
                catch
                {
                }
                this.lastSnapshot = DateTime.Now;
            }
        }

        /// <summary>
        /// Returns null for a zero handle or when the conversion throws.
        /// </summary>
        private Image getImage(IntPtr handle)
        {
            if (!handle.Equals(IntPtr.Zero))
            {
                try
                {
                    return Image.FromHbitmap(handle);
                }
                catch { }
            }
            return null;
        }

        /// <summary>
        /// Writes the current time into overlay 1, then asks for a frame as an HBITMAP; the frame
        /// arrives later through m_Graph_OnSnapshotCreated. Nothing happens while the config helper
        /// isn't set.
        /// </summary>
        private void createSnapshotInMemory()
        {
            if (m_Graph.m_DatasteadRTSPConfigHelper != null)
            {
                // add timestamp text overlay
                m_Graph.m_DatasteadRTSPConfigHelper.SetStr(
                    RTSPConfigParam.RTSP_VideoStream_ConfigureTextOverlay_str,
                    String.Format("|overlayid=1|x=w-text_w|y=h-text_h|text={0:dd.MM.yyyy hh:mm:ss}|fontsize=20|fontcolor=black|borderw=2|bordercolor=white", DateTime.Now));

                // create snapshot
                m_Graph.m_DatasteadRTSPConfigHelper.Action(RTSPConfigParam.RTSP_Action_CaptureFrame, "HBITMAP");
            }
        }

        /// <summary>
        /// Resetting lastSnapshot keeps the next worker from seeing the old age and reconnecting
        /// again at once.
        /// </summary>
        private void reconnect()
        {
            this.lastSnapshot = DateTime.MaxValue;
            this.disconnect();
            Thread.Sleep(250);
            this.OpenURL();
        }

        /// <summary>
        /// Returns an "RTSPMC" folder under the user's temp path, creating it on first use.
        /// </summary>
        public static String getTempPath()
        {
            String tmpPath = Path.Combine(Path.GetTempPath(), "RTSPMC");
            if (!Directory.Exists(tmpPath))
            {
                Directory.CreateDirectory(tmpPath);
            }
            return tmpPath;
        }

        /// <summary>
        /// A new GUID per call with no extension; startRecord appends ".mp4".
        /// </summary>
        private String getTempFilename() 
        {
            return Path.Combine(getTempPath(), Guid.NewGuid().ToString());
        }

        /// <summary>
        /// Skipped while a recording is running; a failing HRESULT throws before recording is set,
        /// so no timer starts.
        /// </summary>
        private void startRecord()
        {
            if (m_Graph.m_DatasteadRTSPConfigHelper != null && !this.recording)
            {
                String fileName = getTempFilename() + ".mp4";
                DsError.ThrowExceptionForHR(m_Graph.m_DatasteadRTSPConfigHelper.Action(RTSPConfigParam.RTSP_Action_RecordToNewFileNow, fileName));
                this.recording = true;
                startRecordTimer();
            }
        }

        /// <summary>
        /// Any running timer is disposed first, so only one countdown ticks at a time.
        /// </summary>
        private void startRecordTimer()
        {
            this.stopRecordTimer();
            this.tmrRecord = new System.Timers.Timer();
            this.tmrRecord.Interval = 500;   // timer ticks each half second
            this.tmrRecord.AutoReset = true;
            this.tmrRecord.Elapsed += new ElapsedEventHandler(this.handle_RecordTimerElapsed);
            this.tmrRecord.Start();
        }

        /// <summary>
        /// Callable from any thread: off the UI thread it re-enters itself through Invoke and
        /// ignores a disposed control.
        /// </summary>
        public void stopRecord()
        {
            if (this.InvokeRequired)
            {
                try
                {
                    StopRecordDelegate del = new StopRecordDelegate(this.stopRecord);
                    this.Invoke(del);
                }
                catch (ObjectDisposedException)
                {
                }
            }
            else
            {
                this.remaining = 0;
                try
                {
                    // The output is only switched back while a timer exists, so a second call
                    // finds tmrRecord null and does nothing.
                    if (this.tmrRecord != null)
                    {
                        this.stopRecordTimer();
                        if (null != m_Graph.m_DatasteadRTSPConfigHelper)
                        {
                            DsError.ThrowExceptionForHR(m_Graph.m_DatasteadRTSPConfigHelper.Action(RTSPConfigParam.RTSP_Action_RecordToNewFileNow, "nul.mp4"));
                        }
                    }
                }
                catch (Exception ex)
                {
                    this.AddToLog(ex.Message);
                }
            }
        }
        public delegate void StopRecordDelegate();

        private void stopRecordTimer()
        {
            if (this.tmrRecord != null)
            {
                this.tmrRecord.Stop();
                this.tmrRecord.Elapsed -= new ElapsedEventHandler(this.handle_RecordTimerElapsed);
                this.tmrRecord.Dispose();
                this.tmrRecord = null;
            }
        }

        /// <summary>
        /// Runs on a thread-pool thread. Example: remaining 1200 becomes 700, then 200, then -300
        /// clamped to 0; subscribers see 0 once, then stopRecord marshals to the UI thread.
        /// </summary>
        private void handle_RecordTimerElapsed(object sender, EventArgs e)
        {
            remaining = remaining - (int)((System.Timers.Timer)sender).Interval;
            if (this.remaining < 0)
            {
                this.remaining = 0;
            }

            if (this.OnVideoRecordingTimerElapsed != null)
            {
                this.OnVideoRecordingTimerElapsed.Invoke(this, new VideoRecordTimerElapsedEventArgs((int)remaining));
            }

            if (remaining == 0)
            {
                stopRecord();
            }
        }

        /// <summary>
        /// Restarts the countdown without changing remaining.
        /// </summary>
        private void m_mediaFileWriter_NewFileCreated(String Filename)
        {
            startRecordTimer();
        }

        /// <summary>
        /// Marshals to the UI thread; recording is cleared after subscribers run, which allows the
        /// next startRecord.
        /// </summary>
        private void m_Graph_OnVideoRecordingCompleted(object sender, VideoDataEventArgs e)
        {
            if (this.InvokeRequired)
            {
                try
                {
                    VideoDataEventHandler del = new VideoDataEventHandler(this.m_Graph_OnVideoRecordingCompleted);
                    this.Invoke(del, new object[] { e });
                }
                catch (ObjectDisposedException)
                {
                }
            }
            else
            {
                if (OnVideoRecordingCompleted != null)
                {
                    OnVideoRecordingCompleted.Invoke(this, e);
                }
                this.recording = false;
            }
        }

        public int RecordingTime
        {
            get { return recordingTime; }
            // Values below minRecordingTime are ignored; setting 3 keeps the previous value.
            set { if (value >= minRecordingTime) recordingTime = value; }
        }

        /// <summary>
        /// The offsets are recalculated by the graph on every read.
        /// </summary>
        public int offsetX
        {
            get
            {
                m_Graph.calculateOffset();
                return m_Graph.offsetX;
            }
        }

        public int offsetY
        {
            get
            {
                m_Graph.calculateOffset();
                return m_Graph.offsetY;
            }
        }

        public SizeF? VideoSize
        {
            get
            {
                return m_Graph.VideoSize;
            }
        }

        private void Form1_Resize(object sender, EventArgs e)
        {
            this.m_Graph.ResizeVideoWindow();
        }

        public override string ToString()
        {
            return this.name;
        }

        /// <summary>
        /// Same as the four-argument overload with no target video size.
        /// </summary>
        public void connect(IntPtr hMainthread, String url, String name)
        {
            this.connect(hMainthread, url, name, null);
        }

        /// <summary>
        /// Always disconnects first; an empty url leaves the control disconnected but still updates
        /// name and handleMainthread and keeps the previous url.
        /// </summary>
        public void connect(IntPtr hMainthread, String url, String name, SizeF? targetVideoSize)
        {
            this.name = name;
            this.handleMainthread = hMainthread;
            this.disconnect();
            if (!string.IsNullOrEmpty(url))
            {
                this.url = url;
                this.m_Graph.m_DisplayWindow = this.pic;
                this.OpenURL();
            }
        }

        public void disconnect()
        {
            try
            {
                if (this.worker != null)
                {
                    this.worker.CancelAsync();
                    // DoEvents lets the worker's pending Invoke calls run on this UI thread;
                    // without it the worker would stay blocked in Invoke and never clear the
                    // field.
                    while (this.worker != null)
                    {
                        Thread.Sleep(5);
                        Application.DoEvents();
                    }
                }
                // Stops recording and the countdown before the graph interfaces are closed.
                stopRecord();
                stopRecordTimer();
                this.remaining = 0;
                this.ageOfOldestSnapshot = 0;
                this.m_Graph.CloseInterfaces();
            }
            catch (Exception ex)
            {
                this.AddToLog(ex.Message);
            }
        }

        public Bitmap getImageRescaled(Bitmap img)
        {
            return this.m_Graph.getRescaledImage(img);
        }

        /// <summary>
        /// Returns a rescaled copy of the last frame, disposing the intermediate Bitmap unless the
        /// rescale returned that same object; null when no frame exists or conversion fails.
        /// </summary>
        public Bitmap getSnapshot()
        {
            try
            {
                if (!IntPtr.Zero.Equals(this.lastImageHandle))
                {
                    Bitmap frame = Image.FromHbitmap(this.lastImageHandle);
                    Bitmap snapshot = this.m_Graph.getRescaledImage(frame);
                    if (snapshot != frame) frame.Dispose();
                    return snapshot;
                }
            }
            catch
            {
            }
            return null;
        }

        /// <summary>
        /// Adds to any time left, so a call during a recording only extends it: with 4000 ms left,
        /// startRecord(10) makes 14000 ms.
        /// </summary>
        public void startRecord(int duration)
        {
            remaining = remaining + duration * 1000;
            startRecord();
        }

        private void btn_Resize_Click(object sender, EventArgs e)
        {
            if (this.OnButtonResizeClicked != null)
            {
                this.OnButtonResizeClicked.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Wired to pic.Click, so clicking the video raises the same event as the resize button.
        /// </summary>
        private void pnl_Display_Click(object sender, EventArgs e)
        {
            if (this.OnButtonResizeClicked != null)
            {
                this.OnButtonResizeClicked.Invoke(this, EventArgs.Empty);
            }
        }

        private void btn_Discard_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// disconnect runs here only when disposing is true and components is set.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                this.disconnect();
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
