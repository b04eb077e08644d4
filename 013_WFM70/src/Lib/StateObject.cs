using System;
using System.Net.Sockets;

namespace WFM70.Lib
{
	/// <summary>
	/// State of one asynchronous receive (ClientSoClass, ServerClass): the socket and the buffer
	/// the bytes are read into.
	/// </summary>
	public class StateObject
	{
		public const int BufferSize = 2048;

		public Socket workSocket = null;
		public byte[] buffer = new byte[BufferSize];
	}
}
