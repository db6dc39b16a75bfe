/*
 * TCP connection settings: ID, IP address, port number and description.
 */
namespace OBLEVIO
{
	public interface ITCPConnection
	{
		int ID { get; set; }

		string IPAddress { get; set; }
		
		int Port { get; set; }

		string Description { get; set; }
	}
}
