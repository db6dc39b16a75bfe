/*
 * UDP connection settings: an ID, a port and a description.
 */
namespace OBLEVIO
{
	public interface IUDPConnection
	{
		int ID { get; set; }
		int Port { get; set; }
		string Description { get; set; }
	}
}
