using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using System.Drawing.Imaging;

using DirectShowLib;
using OBLEVIO.VideoCaptureLib;
using System.Drawing;

namespace OBLEVIO.VideoCaptureLib
{
	/// <summary>
	/// Shows a camera's live picture inside a control and keeps the latest frame in a sample
	/// grabber so it can be read back as RGB24. The constructor starts the graph; Dispose or the
	/// finalizer tears it down.
	/// </summary>
	public class CameraPreviewCaptureSnapshot : IDisposable
	{
		#region DirectX Filtergraph 
		private IFilterGraph2 m_FilterGraph = null;
		private IMediaControl m_mediaCtrl = null;
		private IMediaEvent m_mediaEvent = null;

		private ISampleGrabber m_sampGrabber = null;

		// Video size
		private int m_videoWidth;
		private int m_videoHeight;
		private int m_stride;

		private int m_ImageSize;
		#endregion
		private enum GraphState
		{
			Stopped,
			Paused,
			Running,
			Exiting
		}
		/// <summary>
		/// Wakes the media event thread. Once m_State is Exiting, setting it makes that thread
		/// leave its loop.
		/// </summary>
		private ManualResetEvent m_mre;
		/// <summary>
		/// Volatile because the event thread reads it while other threads change it.
		/// </summary>
		private volatile GraphState m_State = GraphState.Stopped;

		public void Dispose()
		{
			CloseInterfaces();
		}
		~CameraPreviewCaptureSnapshot()
		{
			CloseInterfaces();
		}

		public delegate void DxPlayEvent(object sender);
		public event DxPlayEvent StopPlay;

		private string _DeviceName = string.Empty;

		/// <summary>
		/// The order matters: the graph must exist before its event handle is read and the wait
		/// thread starts, and playback starts last. On any failure the partly built graph is
		/// released and the exception is rethrown.
		/// </summary>
		public CameraPreviewCaptureSnapshot(DsDevice dev, Control hControl)
		{
			try
			{
				SetupGraph(dev, hControl);
				_DeviceName = dev.Name;
				IntPtr hMediaEvent;
				DsError.ThrowExceptionForHR(m_mediaEvent.GetEventHandle(out hMediaEvent));

				// Create the event the wait thread blocks on
				m_mre = new ManualResetEvent(false);
				m_mre.SafeWaitHandle = new Microsoft.Win32.SafeHandles.SafeWaitHandle(hMediaEvent, false);

				// Run the event wait thread
				Thread t = new Thread(new ThreadStart(EventWait));
				t.Name = "Media Event Thread";
				t.IsBackground = true;
				t.Start();

				// Start the video running
				Start();
			}
			catch
			{
				Dispose();
				throw;
			}

			return;
		}

		/// <summary> Wait for a signal and process pending media events until the exit signal </summary>
		private void EventWait()
		{

			while (true)
			{
				// Wait for a signal from the thread
				ManualResetEvent mre = m_mre;
				if (mre == null)
				{
					break;
				}
				mre.WaitOne(-1, true);

				lock (this)
				{
					// If we are exiting, don't call stop
					if (m_State != GraphState.Exiting)
					{
						int hr;
						IntPtr p1, p2;
						EventCode ec;

						// A timeout of 0 drains only events already queued and never blocks while
						// the lock is held.
						hr = m_mediaEvent.GetEvent(out ec, out p1, out p2, 0);
						while (hr >= 0)
						{
							if (ec == EventCode.Complete)
							{
								Stop();
								if(StopPlay != null) StopPlay(this);
							}

							// Each event's parameters must be freed before the next GetEvent call.
							hr = m_mediaEvent.FreeEventParams(ec, p1, p2);
							DsError.ThrowExceptionForHR(hr);

							hr = m_mediaEvent.GetEvent(out ec, out p1, out p2, 0);
						}

						// E_ABORT means there are no more events
						if (hr != unchecked((int)0x80004004))
						{
							DsError.ThrowExceptionForHR(hr);
						}
					}
					else
					{
						break;
					}
				}
			}
		}

		/// <summary>
		/// Runs only from Stopped or Paused, so repeated calls while running do nothing.
		/// </summary>
		public void Start()
		{
			if ((m_State == GraphState.Stopped) || (m_State == GraphState.Paused))
			{
				DsError.ThrowExceptionForHR(m_mediaCtrl.Run());
				m_State = GraphState.Running;
			}
		}
		public void Stop()
		{
			if ((m_State == GraphState.Running) || (m_State == GraphState.Paused))
			{
				DsError.ThrowExceptionForHR(m_mediaCtrl.Stop());
				m_State = GraphState.Stopped;
			}
		}

		public void Rewind()
		{
			IMediaPosition result = m_FilterGraph as IMediaPosition;
			result.put_CurrentPosition(0);
		}
		#region sample Grabber

		// **************
		// Grab a single video frame and return it.
		public IntPtr Click(ref Int64 Elapsed_ms)
		{
			// The first GetCurrentBuffer call, with a zero pointer, only reports the size needed.
			// The second call fills the buffer allocated from that size. The caller owns the
			// returned memory and must free it with Marshal.FreeCoTaskMem.
			IntPtr pBuffer = IntPtr.Zero;

			int bufferSize = 0;
			DsError.ThrowExceptionForHR(m_sampGrabber.GetCurrentBuffer(ref bufferSize, pBuffer));
			pBuffer = Marshal.AllocCoTaskMem(bufferSize);
			DsError.ThrowExceptionForHR(m_sampGrabber.GetCurrentBuffer(ref bufferSize, pBuffer));
			return pBuffer;
		}

		/// <summary>
		/// The Bitmap wraps ptr without copying it, so the buffer must stay allocated while the
		/// Bitmap is used. A zero pointer gives null.
		/// </summary>
		public System.Drawing.Bitmap GetSnapshot(IntPtr ptr)
		{
			System.Drawing.Bitmap b = null;
			IntPtr x = IntPtr.Zero;

			if (!x.Equals(ptr))
			{
				b = new System.Drawing.Bitmap(
					m_videoWidth,
					m_videoHeight,
					m_stride,
					PixelFormat.Format24bppRgb,
					ptr);
			}

			return b;
		}

		#endregion
		#region Graph building

		/// <summary>
		/// Builds a graph from the camera through the sample grabber to a default renderer. The
		/// frame size can only be read after the grabber is connected.
		/// </summary>
		private void SetupGraph(DsDevice videoDevice, Control hWin)
		{
			// Make a new filter graph
			m_FilterGraph = (IFilterGraph2)new FilterGraph();
			ICaptureGraphBuilder2 captureGraphBuilder = (ICaptureGraphBuilder2)new CaptureGraphBuilder2();


			try
			{
				DsError.ThrowExceptionForHR(captureGraphBuilder.SetFiltergraph((IGraphBuilder)m_FilterGraph));

				// Get the video device and add it to the filter graph
				IBaseFilter videoDeviceFilter = null;
				DsError.ThrowExceptionForHR(m_FilterGraph.AddSourceFilterForMoniker(videoDevice.Mon, null, videoDevice.Name, out videoDeviceFilter));

				// Create the sample grabber that we need for frame captures
				m_sampGrabber = (ISampleGrabber)new SampleGrabber();
				IBaseFilter sampGrabberFilter = (IBaseFilter)m_sampGrabber;

				// Configure the sample grabber
				ConfigureSampleGrabber(m_sampGrabber);

				// Add the sample grabber to the graph
				DsError.ThrowExceptionForHR(m_FilterGraph.AddFilter(sampGrabberFilter, "Ds.NET Grabber"));

				DsError.ThrowExceptionForHR(captureGraphBuilder.RenderStream(null, null, videoDeviceFilter, sampGrabberFilter, null));

				// Must follow RenderStream, because the connected media type exists only once the
				// grabber's pins are connected.
				SaveSizeInfo(m_sampGrabber);

				IVideoWindow videoWindow = m_FilterGraph as IVideoWindow;
				ConfigureVideoWindow(videoWindow, hWin);

				// Get the media event interface for later use
				m_mediaEvent = m_FilterGraph as IMediaEvent;

				// Get the media control interface
				m_mediaCtrl = m_FilterGraph as IMediaControl;
			}
			finally
			{
				if (captureGraphBuilder != null)
				{
					// The builder is needed only while building; the graph keeps the filters added
					// to it.
					// Only DirectShow's own COM objects are released; managed filters need no release.
					if (Marshal.IsComObject(captureGraphBuilder)) Marshal.ReleaseComObject(captureGraphBuilder); captureGraphBuilder = null;
				}
			}
		}

		private void ConfigureVideoWindow(IVideoWindow videoWindow, Control hWin)
		{
			// Set the video window to be a child of the main window
			DsError.ThrowExceptionForHR(videoWindow.put_Owner(hWin.Handle));

			// Set video window style
			DsError.ThrowExceptionForHR(videoWindow.put_WindowStyle(WindowStyle.Child | WindowStyle.ClipSiblings | WindowStyle.ClipChildren));

			// Make the video window visible
			DsError.ThrowExceptionForHR(videoWindow.put_Visible(OABool.True));

			Rectangle a = hWin.ClientRectangle;
			// Fills the whole client area of the control.
			DsError.ThrowExceptionForHR(videoWindow.SetWindowPosition(0, 0, a.Right, a.Bottom));
		}
		private void ConfigureSampleGrabber(ISampleGrabber sampGrabber)
		{
			// Only RGB24 video with a VideoInfo header is accepted, which matches the fixed 24bpp
			// format GetSnapshot assumes.
			AMMediaType media = new AMMediaType();
			media.majorType = MediaType.Video;
			media.subType = MediaSubType.RGB24;
			media.formatType = FormatType.VideoInfo;
			DsError.ThrowExceptionForHR(sampGrabber.SetMediaType(media));

			DsUtils.FreeAMMediaType(media);
			media = null;

			// Configure the samplegrabber
			DsError.ThrowExceptionForHR(sampGrabber.SetBufferSamples(true));
		}
		private void SaveSizeInfo(ISampleGrabber sampGrabber)
		{

			// Grab the size info
			AMMediaType mediaType = new AMMediaType();
			DsError.ThrowExceptionForHR(sampGrabber.GetConnectedMediaType(mediaType));

			try
			{
				// Width, height and stride can only be read from a VideoInfoHeader.
				if ((mediaType.formatType != FormatType.VideoInfo) || (mediaType.formatPtr == IntPtr.Zero))
				{
					throw new NotSupportedException("Unknown Grabber Media Format");
				}


				// Grab the size info
				VideoInfoHeader videoInfoHeader = new VideoInfoHeader();
				Marshal.PtrToStructure(mediaType.formatPtr, videoInfoHeader);
				m_videoWidth = videoInfoHeader.BmiHeader.Width;
				m_videoHeight = videoInfoHeader.BmiHeader.Height;
				// Bytes per row, e.g. 640x480 RGB24 with ImageSize 921600 gives 921600 / 480 =
				// 1920.
				m_stride = videoInfoHeader.BmiHeader.ImageSize / m_videoHeight;
				m_ImageSize = videoInfoHeader.BmiHeader.ImageSize;
			}
			finally
			{
				DsUtils.FreeAMMediaType(mediaType);
				mediaType = null;
			}
		}

		/// <summary>
		/// Can run from both Dispose and the finalizer. Each field is nulled after release so a
		/// second pass skips it. Exiting is set before the event is signalled, so the woken thread
		/// exits instead of reading events.
		/// </summary>
		private void CloseInterfaces()
		{
			lock (this)
			{
				// Signal the event thread to exit
				if (m_State != GraphState.Exiting)
				{
					m_State = GraphState.Exiting;
					if (m_mre != null)
					{
						m_mre.Set();
						m_mre = null;
					}
				}

				// Stop the graph
				if (m_mediaCtrl != null)
				{
					m_mediaCtrl.Stop();
					m_mediaCtrl = null;
				}


				if (m_sampGrabber != null)
				{
					if (Marshal.IsComObject(m_sampGrabber)) Marshal.ReleaseComObject(m_sampGrabber); m_sampGrabber = null;
				}
				if (m_FilterGraph != null)
				{
					if (Marshal.IsComObject(m_FilterGraph)) Marshal.ReleaseComObject(m_FilterGraph); m_FilterGraph = null;
				}

			}

			GC.Collect();
		}

		public string getDeviceName()
		{
			return _DeviceName;
		}

		public static DsDevice[] getVideoDevices()
		{
			return DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice);
		}
		#endregion
	}
}
