namespace OBLEVIO.GoFreeLibrary
{
	/// <summary>
	/// The TCP link of the screen-mirror stream.
	/// </summary>
	public class EventDrivenTCPClient
	{
		public enum ConnectionStatus
		{
			NeverConnected,
			Connecting,
			Connected,
			UpdatingDataOrConfigFiles,
			DisconnectedByUser,
			DisconnectedByHost,
			Error
		}
	}
}
