using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Text.RegularExpressions;
namespace WFM70.Lib
{
	/// <summary>
	/// Polls a monitoring server over TCP on a background thread. The latest reply, or error text
	/// prefixed with the time, is kept in response and read through GetRecvData.
	/// </summary>
	public class ClientSoClass
	{
		private int _port = 0;
		private string _svrIP = null;
		private string _clsID = null;
		private string _addData = null;
		private string _sendData = null;
		private Socket m_oClient = null;
		private DateTime _lastReq;
		private TimeSpan _duration;
		private Thread _oThread = null;

		private ManualResetEvent connectDone = new ManualResetEvent(false);
		private ManualResetEvent sendDone = new ManualResetEvent(false);
		private ManualResetEvent receiveDone = new ManualResetEvent(false);


		// The response from the remote device.
		private string response = "";

		/// <summary>
		/// ServerIP:Port is polled with packets of class ClassID carrying AddData; a reply is kept
		/// only within the reply window from the last read (GetRecvData).
		/// </summary>
		public ClientSoClass(string ServerIP, int Port, string ClassID, string AddData)
		{
			_svrIP = ServerIP;
			_port = Port;
			_clsID = ClassID;
			_addData = AddData;
			_duration = new TimeSpan(0, 0, 30);
			_lastReq = DateTime.Now;
		}

		public string DataToSend
		{
			set { _sendData = value; }
		}

		public void Start()
		{
			try
			{
				// A running poll thread is aborted first, so a restart does not leave a second
				// Connect from Start still running.
				if(_oThread != null && _oThread.IsAlive)
				{
					_oThread.Abort();
				}

				_oThread = new Thread(new ThreadStart(Connect));
				_oThread.IsBackground = true;
				_oThread.Start();
			}
			catch(Exception se)
			{
				response = DateTime.Now.ToString("HH:mm:ss") + "\r\n"  + se.Message;				
			}
		}

		private bool ValidateIpAddress(string IpAddress) 
		{
			string match = @"^((25[0-5]|2[0-4][0-9]|[01]?[0-9]?[0-9])\.){3}(25[0-5]|2[0-4][0-9]|[01]?[0-9]?[0-9])$";     
			return Regex.IsMatch(IpAddress, match);
		}

		public void Connect() 
		{
			try 
			{
				// Only the first resolved address is tried, on an IPv4 stream socket.
				IPHostEntry ipHostInfo = Dns.Resolve(_svrIP);
				IPAddress ipAddress = ipHostInfo.AddressList[0];
				IPEndPoint remoteEP = new IPEndPoint(ipAddress, _port);

				// The socket is reused while it exists; ShutDownClient sets it to null so the next
				// Connect builds a new one.
				if( m_oClient == null )
				{
					// Create a TCP/IP socket.
					m_oClient = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
				}

				connectDone.Reset();
				m_oClient.BeginConnect( remoteEP, 
					new AsyncCallback(ConnectCallback), m_oClient);
				// Waits at most 3 seconds for ConnectCallback. The Connected check below, not the
				// wait result, decides whether a request is sent.
				connectDone.WaitOne(3000, false);

				if(m_oClient.Connected)
				{
					RequestData();
				}
			} 
			catch (Exception sce) 
			{
				response = DateTime.Now.ToString("HH:mm:ss") + "\tSocket start fail: " + sce.Message;
				ShutDownClient();
			}
		}

		private void ConnectCallback(IAsyncResult ar) 
		{

			try 
			{
				// Retrieve the socket from the state object.
				Socket client = (Socket) ar.AsyncState;
				// Complete the connection.
				client.EndConnect(ar);

				// Signal that the connection has been made.
				connectDone.Set();
			} 
			catch (Exception se) 
			{
				response = DateTime.Now.ToString("HH:mm:ss") + "\r\n Connect fail: " + se.Message;
				ShutDownClient();
			}
		}

		private void Receive(Socket client) 
		{
			try 
			{
				// Create the state object.
				StateObject state = new StateObject();
				state.workSocket = client;

				// Begin receiving the data from the remote device.
				client.BeginReceive( state.buffer, 0, StateObject.BufferSize, 0,
					new AsyncCallback(ReceiveCallback), state);
			} 
			catch (Exception se) 
			{
				response = DateTime.Now.ToString("HH:mm:ss") + "\r\n" + se.Message;
				ShutDownClient();
			}
		}		

		private void ReceiveCallback( IAsyncResult ar ) 
		{
			if( m_oClient == null ) 
			{
				return;
			}

			// 처리 시간이 응답 시간보다 긴 경우 
			if( DateTime.Compare( _lastReq.Add(_duration),
				DateTime.Now ) < 0 )
			{
				response = "";
				ShutDownClient();

				return;
			}

			try 
			{
				// Retrieve the state object and the client socket 
				// from the asynchronous state object.
				StateObject state = (StateObject) ar.AsyncState;
				Socket client = state.workSocket;

				// Read data from the remote device.
				int bytesRead = client.EndReceive(ar);

				if( bytesRead == 0 )
				{
					ShutDownClient();
					receiveDone.Set();

					return;
				}

				// response holds only the latest chunk, decoded as ASCII; each receive overwrites
				// it.
				response = Encoding.ASCII.GetString(state.buffer, 0, bytesRead);

				// Continue receiving
				client.BeginReceive( state.buffer, 0, StateObject.BufferSize, 0,
					new AsyncCallback(ReceiveCallback), state);

				receiveDone.Set();
			} 
			catch (Exception se) 
			{
				response = DateTime.Now.ToString("HH:mm:ss") + "\r\n" + se.Message;
				ShutDownClient();
			}
		}
	
		private void Send(Socket client, string data) 
		{
			// Convert the string data to byte data using ASCII encoding.
			byte[] byteData = Encoding.ASCII.GetBytes(data);

			// Begin sending the data to the remote device.
			client.BeginSend(byteData, 0, byteData.Length, 0,
				new AsyncCallback(SendCallback), client);
		}

		private void SendCallback(IAsyncResult ar) 
		{
			try 
			{
				// Retrieve the socket from the state object.
				Socket client = (Socket) ar.AsyncState;
				// Complete sending the data to the remote device.
				client.EndSend(ar);

				// Signal that all bytes have been sent.
				sendDone.Set();
			} 
			catch (Exception se) 
			{
				response = DateTime.Now.ToString("HH:mm:ss") +"\r\n Send fail" + se.Message;
				ShutDownClient();
				sendDone.Set();
			}
		}

		public string GetRecvData()
		{
			// 연결 되어 에지 않으면 다시 연결 요청
			if( m_oClient == null || !m_oClient.Connected )
			{
				if( _oThread == null || !_oThread.IsAlive )
				{
					Start();
				}
			}

			// Stamps the read time that ReceiveCallback measures its reply window from. The
			// returned text may be an earlier reply or error text.
			_lastReq = DateTime.Now;

			return response;
		}

		public void ShutDownClient() 
		{
			if( m_oClient != null )
			{
				if(m_oClient.Connected)
				{
					m_oClient.Shutdown(SocketShutdown.Both);
				}
				m_oClient.Close();
				m_oClient = null;
			}
		}

		public bool IsConnected()	
		{
			return m_oClient != null && m_oClient.Connected;
		}

		public void RequestData()	
		{
			// If not connected, this starts a new poll thread and returns without sending; that
			// thread's Connect calls RequestData again once connected.
			if( m_oClient == null || !m_oClient.Connected )
			{
				Start();
				
				return;
			}

			try
			{
				S_PACKET req = new S_PACKET(_clsID, "1", "", "S", "00000", _addData);
				req.Data = _sendData;
				Send(m_oClient, req.PacketStream);
				// Blocks until SendCallback signals; neither wait here has a timeout.
				sendDone.WaitOne();

				if( m_oClient == null || !m_oClient.Connected )
				{
					return;
				}

				Receive(m_oClient);
				receiveDone.WaitOne();
			}
			catch (Exception se) 
			{
				response = DateTime.Now.ToString("HH:mm:ss") + "\tSocket start fail: " + se.Message;
				ShutDownClient();
			}
		}

	}
}
