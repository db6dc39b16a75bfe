/*
 * Builds a DirectShow graph that records a video device, and optionally an audio device, through
 * compressors into an AVI file while showing a preview in a Windows Forms control. The constructor
 * builds the graph and does not throw: on failure it releases everything and leaves the message in
 * lastError. startRecord runs the graph. stopRecord stops it, tears the object down and then
 * raises CaptureCompleted with the file name, so an instance records only once. Static helpers
 * list capture devices and find one by exact name.
 */
using System;
using System.Text;

using DirectShowLib;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace OBLEVIO.VideoCaptureLib
{
	public class VideoCapture : IDisposable
	{
		private enum GraphState
		{
			Stopped,
			Paused,
			Running,
			Exiting
		}
		/// <summary>
		/// Exiting means CloseInterfaces has already run, so startRecord and any further teardown
		/// do nothing.
		/// </summary>
		private volatile GraphState m_State = GraphState.Stopped;

		#region Graph build & setup
		private IGraphBuilder graphBuilder = null;
		private IMediaControl mediaControl = null;
		public event CaptureCompletedEventHandler CaptureCompleted;

		private IBaseFilter _videoCompressor = null;
		private IBaseFilter _audioCompressor = null;
		private string _filename = null;
		/// <summary>
		/// Stays empty unless graph construction failed, so callers check it after constructing.
		/// </summary>
		public string lastError = string.Empty;
		public VideoCapture(DsDevice videoDevice, DsDevice audioDevice, Control previewControl, string filename)
		{
			_filename = filename;
			try
			{
				InitGraph(getBaseFilter(videoDevice),
					getBaseFilter(audioDevice),
					previewControl,
					filename);
			}
			catch (Exception e)
			{
				Dispose();
				// Dispose runs first, so a failed instance already has no graph and startRecord
				// returns false.
				lastError = e.Message;
			}
		}
		public bool startRecord()
		{
			if (mediaControl != null)
			{
				if ((m_State == GraphState.Stopped) || (m_State == GraphState.Paused))
				{
					DsError.ThrowExceptionForHR(mediaControl.Run());
					m_State = GraphState.Running;
				}
			}

			// Returns false when no graph was built, for example with a null video device or after
			// stopRecord.
			return (m_State == GraphState.Running);
		}

		public void stopRecord()
		{
			if ((m_State == GraphState.Running) || (m_State == GraphState.Paused))
			{
				DsError.ThrowExceptionForHR(mediaControl.Stop());
				m_State = GraphState.Stopped;
			}

			// Handlers therefore run after the graph is stopped and released.
			this.Dispose();
			if (CaptureCompleted != null)
			{
				CaptureCompletedEventArgs a = new CaptureCompletedEventArgs(_filename);
				CaptureCompleted(a);
			}
		}

		/// <summary>
		/// Binds the device moniker to its filter. A null device gives null, which InitGraph reads
		/// as "no device".
		/// </summary>
		private IBaseFilter getBaseFilter(DsDevice device)
		{
			if (device == null)
			{
				return null;
			}

			object comObj = null;
			Guid filterId = typeof(DirectShowLib.IBaseFilter).GUID;
			device.Mon.BindToObject(null, null, ref filterId, out comObj);
			return (IBaseFilter) comObj;
		}

		/// <summary>
		/// The cache matters because InitGraph calls this twice, once to add the filter and once to
		/// route the capture stream. Both calls must return the instance already in the graph.
		/// </summary>
		private IBaseFilter getVideoCompressor()
		{
			if (_videoCompressor == null)
			{
				_videoCompressor = getDefaultVideoCompressor();
			}

			return _videoCompressor;
		}
		private IBaseFilter getAudioCompressor()
		{
			if (_audioCompressor == null)
			{
				_audioCompressor = getDefaultAudioCompressor();
			}

			return _audioCompressor;
		}

		public void Dispose()
		{
			CloseInterfaces();
		}
		/// <summary>
		/// The Exiting check makes this a no-op when Dispose already ran.
		/// </summary>
		~VideoCapture()
		{
			CloseInterfaces();
		}

		private void InitGraph(IBaseFilter videoDevice, IBaseFilter audioDevice, Control ctrl, string filename)
		{
			// With no video device nothing is built, and mediaControl stays null.
			if (videoDevice == null)
			{
			}
			else
			{
				graphBuilder = (IGraphBuilder) new FilterGraph();
				ICaptureGraphBuilder2 capGraph = null;
				capGraph = (ICaptureGraphBuilder2) new CaptureGraphBuilder2();

				mediaControl = (IMediaControl) graphBuilder;

				// The builder must be bound to this graph before SetOutputFileName and
				// RenderStream, which add their filters to it.
				DsError.ThrowExceptionForHR(capGraph.SetFiltergraph(graphBuilder));

				// Adding Video Devices
				DsError.ThrowExceptionForHR(graphBuilder.AddFilter(videoDevice, "video source filter"));
				DsError.ThrowExceptionForHR(graphBuilder.AddFilter(getVideoCompressor(), "video compressor filter"));

				// Adding Audio Devices
				if (audioDevice != null)
				{
					DsError.ThrowExceptionForHR(graphBuilder.AddFilter(audioDevice, "audio source filter"));
					DsError.ThrowExceptionForHR(graphBuilder.AddFilter(getAudioCompressor(), "audio compressor filter"));
				}

				IBaseFilter muxFilter;
				IFileSinkFilter sink;
				// Adds the AVI mux and file writer to the graph, and returns them so the capture
				// streams can target the mux.
				DsError.ThrowExceptionForHR(capGraph.SetOutputFileName(MediaSubType.Avi, filename, out muxFilter, out sink));

				// Add preview pin with the default renderer
				DsError.ThrowExceptionForHR(capGraph.RenderStream(PinCategory.Preview, MediaType.Video, videoDevice, null, null));

				// Captured video goes through the cached compressor into the mux.
				DsError.ThrowExceptionForHR(capGraph.RenderStream(PinCategory.Capture, MediaType.Video, videoDevice, getVideoCompressor(), muxFilter));



				// If there are both (video and audio device) add an additional pin to the renderer
				if (audioDevice != null)
				{
					// Audio goes into the same mux, so the file holds both streams.
					DsError.ThrowExceptionForHR(capGraph.RenderStream
						(PinCategory.Capture,
						MediaType.Audio,
						audioDevice,
						getAudioCompressor(),
						muxFilter));
				}

				// This is done after rendering because the graph passes these calls to the preview
				// renderer that RenderStream added.
				IVideoWindow videoWindow = (IVideoWindow) graphBuilder;
				DsError.ThrowExceptionForHR(videoWindow.put_Owner(ctrl.Handle));

				// Set video window style
				DsError.ThrowExceptionForHR(videoWindow.put_WindowStyle(WindowStyle.Child | WindowStyle.ClipChildren));
				// Position video window in client rect of owner window
				DsError.ThrowExceptionForHR(videoWindow.SetWindowPosition(0, 0, ctrl.Width, ctrl.Height));

				// Make the video window visible, now that it is properly positioned
				DsError.ThrowExceptionForHR(videoWindow.put_Visible(OABool.True));

				// The graph keeps its own references to the mux and writer, so releasing these
				// local ones leaves the filters in place. Managed filters are no COM objects and need no release.
				if (Marshal.IsComObject(muxFilter)) Marshal.ReleaseComObject(muxFilter);
				if (Marshal.IsComObject(sink)) Marshal.ReleaseComObject(sink);
				if (Marshal.IsComObject(capGraph)) Marshal.ReleaseComObject(capGraph);
			}
		}

        /// <summary>
        /// Takes the first device whose name matches exactly and case-sensitively, or returns null
        /// when none does.
        /// </summary>
        private IBaseFilter createFilter(Guid category, string friendlyname)
        {
            foreach (DsDevice device in DsDevice.GetDevicesOfCat(category))
            {
                if (device.Name.Equals(friendlyname))
                {
                    return getBaseFilter(device);
                }
            }

            return null;
        }

		private IBaseFilter getDefaultVideoCompressor()
		{
            // Gives null when no encoder of this name is installed.
            return createFilter(FilterCategory.VideoCompressorCategory, "DV Video Encoder");
        }

		private IBaseFilter getDefaultAudioCompressor()
		{
            return createFilter(FilterCategory.AudioCompressorCategory, "WM Speech Encoder DMO");
        }

		private void CloseInterfaces()
		{
			// The lock and the Exiting check together let Dispose and the finalizer both call this
			// while the release happens once.
			lock (this)
			{
				// If the m_State == exit, then someone besides here has sent the exit message
				if (m_State != GraphState.Exiting)
				{
					m_State = GraphState.Exiting;
					if (mediaControl != null)
					{
						mediaControl.Stop();
						// mediaControl is the same COM object as graphBuilder, so only
						// graphBuilder is released.
						mediaControl = null;
					}

					if (graphBuilder != null)
					{
						if (Marshal.IsComObject(graphBuilder)) Marshal.ReleaseComObject(graphBuilder); graphBuilder = null;
					}
				}
			}

			GC.Collect();
		}

		#endregion

		#region static methods for devices
		public static DsDevice[] getVideoDevices()
		{
			return DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice);
		}
		/// <summary>
		/// Uses an exact, case-sensitive name match and returns the first hit, or null if none.
		/// </summary>
		public static DsDevice GetVideoDeviceByName(string Devicename)
		{
			foreach (DsDevice dev in getVideoDevices())
			{
				if (dev.Name.Equals(Devicename))
				{
					return dev;
				}
			}

			return null;
		}
		public static DsDevice[] getAudioDevices()
		{
			return DsDevice.GetDevicesOfCat(FilterCategory.AudioInputDevice);
		}
		public static DsDevice GetAudioDeviceByName(string Devicename)
		{
			foreach (DsDevice dev in getAudioDevices())
			{
				if (dev.Name.Equals(Devicename))
				{
					return dev;
				}
			}

			return null;
		}
		#endregion
	}
}
