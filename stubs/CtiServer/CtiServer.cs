// Stand-in for the CTI server of the supervisor web site (013_WFM70). The real server commands the
// telephony switch and is not rebuilt here. This one listens on the ports of its settings file
// (CtiServer.ini: DIRECT_SVR_PORT, SVR_IN_PORT, AGENT_PORT, wallboard port 30001), reads the site's
// SockLib "BP" packets (74-byte header: "BP" + class(3) + length(4) + seq(1) + ip(15) + telno(8) +
// screen(8) + status(10) + call number(2) + call id(10) + flag(1) + error(5) + reserve(5), then data),
// answers the packets that wait for a reply (DBS, PLI, SUP) from its settings, and logs every packet
// one line each to its log file and stdout.
using System;
using System.Collections;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace CtiServer
{
	public class CtiServer
	{
		private const int HEADER_LENGTH = 74;

		private Hashtable m_Settings = new Hashtable();
		private string m_sLogFile;
		private object m_LogLock = new object();

		public static void Main(string[] args)
		{
			string iniPath = args.Length > 0 ? args[0]
				: Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CtiServer.ini");

			CtiServer server = new CtiServer(iniPath);
			server.Start();
			Thread.Sleep(Timeout.Infinite);
		}

		public CtiServer(string iniPath)
		{
			string baseDir = Path.GetDirectoryName(Path.GetFullPath(iniPath));
			foreach (string line in File.ReadAllLines(iniPath))
			{
				string s = line.Trim();
				int eq = s.IndexOf('=');
				if (s.Length == 0 || s.StartsWith(";") || eq < 1)
					continue;
				m_Settings[s.Substring(0, eq).Trim()] = s.Substring(eq + 1).Trim();
			}
			m_sLogFile = Path.Combine(baseDir, Setting("LogFile", "CtiServer.log"));
		}

		private string Setting(string key, string defValue)
		{
			string val = m_Settings[key] as string;
			return val == null ? defValue : val;
		}

		public void Start()
		{
			IPAddress addr = IPAddress.Parse(Setting("Address", "127.0.0.1"));
			ArrayList ports = new ArrayList();
			foreach (string key in new string[] { "DirectSvrPort", "SvrInPort", "AgentPort", "WallboardPort" })
			{
				int port = Int32.Parse(Setting(key, "0"));
				if (port == 0 || ports.Contains(port))
					continue;
				ports.Add(port);

				TcpListener listener = new TcpListener(addr, port);
				listener.Start();
				Thread th = new Thread(new ParameterizedThreadStart(AcceptLoop));
				th.IsBackground = true;
				th.Start(listener);
			}
			Log(string.Format("listening on {0} ports {1}", addr, string.Join(",", (int[])ports.ToArray(typeof(int)))));
		}

		private void AcceptLoop(object state)
		{
			TcpListener listener = (TcpListener)state;
			while (true)
			{
				Socket client = listener.AcceptSocket();
				Thread th = new Thread(new ParameterizedThreadStart(Serve));
				th.IsBackground = true;
				th.Start(client);
			}
		}

		// One connection: packets follow each other until the peer closes (ClientSoClass keeps its
		// connection for every poll; SockLib opens one per packet).
		private void Serve(object state)
		{
			Socket client = (Socket)state;
			int port = ((IPEndPoint)client.LocalEndPoint).Port;
			string peer = ((IPEndPoint)client.RemoteEndPoint).Address.ToString();
			try
			{
				while (true)
				{
					byte[] header = ReadBytes(client, HEADER_LENGTH, false);
					if (header.Length == 0)
						break;
					if (header.Length < HEADER_LENGTH)
					{
						Log(string.Format("{0} {1} short packet [{2}]", port, peer, Encoding.UTF8.GetString(header)));
						break;
					}

					string head = Encoding.ASCII.GetString(header);
					string clsId = head.Substring(2, 3);
					int len;
					Int32.TryParse(head.Substring(5, 4), out len);

					string reply = null;
					byte[] data;
					if (clsId == "DBS" || clsId == "PLI" || clsId == "SUP")
					{
						data = ReadBytes(client, len, false);
						reply = Answer(clsId, head, Encoding.UTF8.GetString(data));
					}
					else
					{
						// SockLib.SendAndClose shuts its side after the packet, and MCB sends its data
						// without setting the length: the data runs to the end of the stream.
						data = ReadBytes(client, Int32.MaxValue, true);
					}

					Log(string.Format("{0} {1} {2} seq={3} tel={4} flag={5} err={6} rsv={7} data=[{8}]{9}",
						port, peer, clsId, head.Substring(9, 1), head.Substring(25, 8).Trim(), head.Substring(63, 1),
						head.Substring(64, 5), head.Substring(69, 5), Encoding.UTF8.GetString(data),
						reply == null ? "" : " replied"));

					if (reply == null)
						break;
					byte[] outBytes = Encoding.ASCII.GetBytes(reply);
					client.Send(outBytes, outBytes.Length, SocketFlags.None);
				}
			}
			catch (Exception ex)
			{
				Log(string.Format("{0} {1} connection error: {2}", port, peer, ex.Message));
			}
			finally
			{
				client.Close();
			}
		}

		// Reads count bytes, or fewer when the peer closes first; toEnd reads until the peer closes
		// (or sends nothing for two seconds).
		private static byte[] ReadBytes(Socket client, int count, bool toEnd)
		{
			MemoryStream ms = new MemoryStream();
			byte[] buf = new byte[4096];
			client.ReceiveTimeout = toEnd ? 2000 : 0;
			while (ms.Length < count)
			{
				int n;
				try
				{
					n = client.Receive(buf, (int)Math.Min(buf.Length, count - ms.Length), SocketFlags.None);
				}
				catch (SocketException)
				{
					if (toEnd)
						break;
					throw;
				}
				if (n == 0)
					break;
				ms.Write(buf, 0, n);
			}
			return ms.ToArray();
		}

		private string Answer(string clsId, string head, string data)
		{
			string body;
			string error = head.Substring(64, 5);

			if (clsId == "DBS")
			{
				// Default.aspx reads the server at offset 74 and the instance at 94, 20 characters each.
				body = Fixed(Setting("DbServer", "127.0.0.1"), 20) + Fixed(Setting("DbInstance", ""), 20);
			}
			else if (clsId == "PLI")
			{
				// AxPacketWork reads the result from the header's error field (offset 64).
				error = Fixed(Setting("PliResult", "11111"), 5);
				body = data;
			}
			else
			{
				body = SupFigures();
			}

			return head.Substring(0, 5) + body.Length.ToString("D4") + head.Substring(9, 55) + error
				+ head.Substring(69, 5) + body;
		}

		// The layout axMonitoring parses after the header: one mark character, wait time(6), answer
		// rate(5), waiting calls(5), logged-in agents(5), service level(5), split count(4); then per
		// split 52 characters: 5 blank, group id(5), 1 blank, wait time(6) and seven figures of 5.
		private string SupFigures()
		{
			string[] srv = Setting("SupServer", "0,0,0,0,0").Split(',');
			string[] splits = Setting("SupSplits", "").Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries);

			StringBuilder sb = new StringBuilder(" ");
			sb.Append(srv[0].Trim().PadLeft(6));
			for (int i = 1; i < 5; i++)
				sb.Append(srv[i].Trim().PadLeft(5));
			sb.Append(splits.Length.ToString("D4"));

			foreach (string split in splits)
			{
				string[] f = split.Split(',');
				sb.Append("     ").Append(Fixed(f[0].Trim(), 5)).Append(' ');
				sb.Append(f[1].Trim().PadLeft(6));
				for (int i = 2; i < 9; i++)
					sb.Append(f[i].Trim().PadLeft(5));
			}
			return sb.ToString();
		}

		private static string Fixed(string s, int width)
		{
			return s.Length > width ? s.Substring(0, width) : s.PadRight(width);
		}

		private void Log(string line)
		{
			line = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + line;
			lock (m_LogLock)
			{
				Console.WriteLine(line);
				File.AppendAllText(m_sLogFile, line + Environment.NewLine);
			}
		}
	}
}
