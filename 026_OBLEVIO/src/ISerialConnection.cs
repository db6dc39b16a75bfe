/*
 * Serial port connection settings: ID, port name, baud rate and description.
 */
namespace OBLEVIO
{
	public interface ISerialConnection
	{
		int ID { get; set; }

		string Portname { get; set; }

		int Baudrate { get; set; }

		string Description { get; set; }
	}
}
