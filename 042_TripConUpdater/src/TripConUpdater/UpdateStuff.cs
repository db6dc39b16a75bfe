/*
 * Writes the downloaded installer to disk, overwriting any file of that name, and launches it
 * through the shell. Returns false only for null or empty data; a failed launch is ignored and
 * still returns true.
 */
using System.IO;

namespace TripConUpdater
{
	internal class UpdateStuff
	{
		internal static bool InstallBeta;

		internal static bool SaveAndStartUpdate(byte[] Data, string Filename)
		{
			bool result = false;
			if (Data != null && Data.Length > 0)
			{
				if (Filename == string.Empty)
				{
					Filename = Path.Combine(Path.GetTempPath(), "TripConUpdate.exe");
				}
				StreamWriter streamWriter = new StreamWriter(Filename);
				new BinaryWriter(streamWriter.BaseStream).Write(Data);
				streamWriter.Dispose();
				try
				{
					System.Diagnostics.Process.Start(Filename);
				}
				catch
				{
				}
				result = true;
			}
			return result;
		}
	}
}
