using System;

namespace OBLEVIO.NMEAReader
{
	// http://stackoverflow.com/questions/426789/custom-event-add-remove-and-raise-demystified
	public delegate void DataArrivalHandler(object sender, byte[] data);
	public delegate void ConnectionOpenedHandler(object sender, EventArgs e);
	public delegate void ConnectionClosedHandler(object sender, EventArgs e);
    public delegate void TimeoutHandler(object sender, EventArgs e);

	// implements a class to interface with one proces
	public interface INMEAReader : IDisposable
    {
		/// <summary>
		/// The data arrives as raw bytes. A chunk may hold part of a sentence or several sentences.
		/// </summary>
		event DataArrivalHandler OnDataArrival;
		/// <summary>
		/// Raised once when nothing has arrived for the timeout. After that, only new data re-arms
		/// it.
		/// </summary>
		event TimeoutHandler OnTimeout;

		int ID { get; }
		string Name { get; }		    // what ? reports the protocol name, not our description
		string Description { get; }		// human readabnle description
		string Configuration { get; }   // how we are configured
		string LastError { get; }		// last Exception message
		bool IsOpen { get; }
		/// <summary>
		/// Returns true if already open. Otherwise it tries Open and returns Open's result.
		/// </summary>
		bool ReopenIfNeeded();

		// Open: must return a valid bool after exception
		bool Open();

		// Close: must return ok after del on an unopened this
		void Close();
		//
		// returns nr of bytes sent, 0 on error
		// throws an exception on a NULL buffer
		int Send(byte[] data);
		// returns nr of bytes sent, 0 on error
		// returns 0 on NULL string
		int Send(string data);
	}
}
