using System.Net.Sockets;

namespace DorbeNor
{
	/// <summary>
	/// The client's UDP socket, bound to the given local port (0 takes any free port).
	/// </summary>
	internal class SelvatorSocket : UdpClient
	{
		public SelvatorSocket(int nPort)
			: base(nPort)
		{
		}

		/// <summary>
		/// True when a datagram waits to be read within the given milliseconds.
		/// </summary>
		public bool Readable(int nMilliseconds)
		{
			return Client.Poll(nMilliseconds * 1000, SelectMode.SelectRead);
		}
	}
}
