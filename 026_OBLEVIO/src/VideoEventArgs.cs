/*
 * Event argument types for video work: a bitmap handle, captured data loaded from a file or a byte
 * array, and a remaining count for a recording timer.
 */
using System;
using System.IO;

namespace OBLEVIO
{
	public delegate void ImageCreatedEventHandler(object sender, ImageCreatedEventArgs e);

	public class ImageCreatedEventArgs : EventArgs
	{
		public readonly IntPtr HBitmap;

		public ImageCreatedEventArgs(IntPtr handle):base()
		{
			HBitmap = handle;
		}
	}

	public delegate void VideoDataEventHandler(object sender, VideoDataEventArgs e);

	public class VideoDataEventArgs : EventArgs
	{
		public readonly MemoryStream data;
		public readonly string ErrorMessage = string.Empty;

		/// <summary>
		/// Reads the whole file into memory and rewinds to position 0. On any failure, data is an
		/// empty stream and ErrorMessage holds the exception text, so data is never null.
		/// </summary>
		public VideoDataEventArgs(string filename):base()
		{
			try
			{
				FileInfo f=new FileInfo(filename);
				
				using (FileStream fs=f.OpenRead()) {
					using (BinaryReader r=new BinaryReader(fs)) {
						data=new MemoryStream(r.ReadBytes((int)f.Length));
						data.Position=0L;
					}
				}
			}
			catch(Exception ex)
			{
				ErrorMessage=ex.Message;
				data = new MemoryStream(new byte[] { });
			}
		}

		/// <summary>
		/// A null array makes MemoryStream throw. The catch then leaves an empty stream and records
		/// the message.
		/// </summary>
		public VideoDataEventArgs(byte[] imgData) : base()
		{
			try
			{
				data = new MemoryStream(imgData);
			}
			catch (Exception ex)
			{
				ErrorMessage = ex.Message;
				data = new MemoryStream(new byte[] {});
			}
		}
	}

	public delegate void VideoRecordTimerElapsedEventHandler(object sender, VideoRecordTimerElapsedEventArgs e);

	public class VideoRecordTimerElapsedEventArgs : EventArgs
	{
		public readonly int remaining;

		public VideoRecordTimerElapsedEventArgs(int remaining) : base()
		{
			this.remaining = remaining;
		}
	}
}
