// Stand-in for SQL Server: a TDS server on 127.0.0.1 for the web site 013_WFM70, whose
// System.Data.SqlClient logs in here (no encryption) and whose batches and parameterised calls
// (sp_executesql, stored procedures) are handed on to PostgreSQL through Npgsql.
// Usage: mono TdsServer.exe [port] [PostgreSQL connection string without Database]
// (defaults from TdsServer.exe.config: Port, PgConnection). The database a login names
// (database=ACDDB) is the PostgreSQL database of that name in lower case.
using System;
using System.Configuration;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace TdsServer
{
	public class Program
	{
		public static int Main(string[] args)
		{
			int port = int.Parse(args.Length > 0 ? args[0] : (ConfigurationManager.AppSettings["Port"] ?? "14330"));
			string pg = args.Length > 1 ? args[1] : ConfigurationManager.AppSettings["PgConnection"];

			TcpListener listener = new TcpListener(IPAddress.Loopback, port);
			listener.Start();
			Console.WriteLine("TdsServer: listening on 127.0.0.1:{0}, handing on to PostgreSQL ({1})", port, pg);
			while (true)
			{
				TcpClient client = listener.AcceptTcpClient();
				TdsSession session = new TdsSession(client, pg);
				Thread th = new Thread(session.Run);
				th.IsBackground = true;
				th.Start();
			}
		}
	}
}
