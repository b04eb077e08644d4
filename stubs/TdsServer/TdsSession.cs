// Stand-in for SQL Server (stubs/TdsServer): one client connection speaking TDS 7.4 the way
// System.Data.SqlClient does (PRELOGIN without encryption, LOGIN7, SQL batches, RPC calls of
// sp_executesql and of stored procedures, attention), each batch run on PostgreSQL and answered
// with result sets (COLMETADATA/ROW), DONE row counts and ERROR tokens.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;
using Npgsql;
using NpgsqlTypes;

namespace TdsServer
{
	public class TdsSession
	{
		const byte PktBatch = 0x01, PktRpc = 0x03, PktReply = 0x04, PktAttention = 0x06, PktTransaction = 0x0E, PktLogin7 = 0x10, PktPrelogin = 0x12;
		const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;
		// SQL_Latin1_General_CP1_CI_AS
		static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
		static readonly DateTime BaseDate = new DateTime(1900, 1, 1);

		readonly TcpClient client;
		readonly NetworkStream net;
		readonly string pgConnection;
		NpgsqlConnection pg;
		int packetSize = 4096;
		string serverName = "127.0.0.1";
		byte packetId;

		public TdsSession(TcpClient client, string pgConnection)
		{
			this.client = client;
			this.net = client.GetStream();
			this.pgConnection = pgConnection;
		}

		public void Run()
		{
			try
			{
				byte type;
				byte[] msg;
				while ((msg = ReadMessage(out type)) != null)
				{
					switch (type)
					{
						case PktPrelogin: Prelogin(); break;
						case PktLogin7: if (!Login(msg)) return; break;
						case PktBatch: Batch(msg); break;
						case PktRpc: Rpc(msg); break;
						// An attention only gets an acknowledging DONE and nothing is cancelled,
						// whereas SQL Server stops the request it is running; messages are read
						// one after another, so the batch before it has already run to its end.
						case PktAttention: { Tokens w = new Tokens(); w.Done(0xFD, DoneAttn, 0, 0); Send(w); break; }
						// Every transaction manager request, begin, commit or rollback alike, gets
						// error 50000 in this stub, so a client's BeginTransaction fails, while
						// SQL Server carries the request out.
						case PktTransaction: { Tokens w = new Tokens(); w.Error(50000, 16, "Transactions are not handed on by this stand-in", serverName); w.Done(0xFD, DoneError, 0, 0); Send(w); break; }
					}
				}
			}
			catch (IOException) { }
			catch (Exception e) { Console.Error.WriteLine("TdsServer: " + e); }
			finally
			{
				if (pg != null) pg.Dispose();
				client.Close();
			}
		}

		byte[] ReadMessage(out byte type)
		{
			MemoryStream ms = new MemoryStream();
			type = 0;
			while (true)
			{
				byte[] head = ReadExactly(8);
				if (head == null) return null;
				type = head[0];
				int len = (head[2] << 8) | head[3];
				byte[] body = ReadExactly(len - 8);
				if (body == null) return null;
				ms.Write(body, 0, body.Length);
				if ((head[1] & 0x01) != 0) return ms.ToArray();
			}
		}

		byte[] ReadExactly(int n)
		{
			byte[] buf = new byte[n];
			int got = 0;
			while (got < n)
			{
				int r = net.Read(buf, got, n - got);
				if (r <= 0) return null;
				got += r;
			}
			return buf;
		}

		void Send(Tokens w) { Send(PktReply, w.ToArray()); }

		void Send(byte type, byte[] data)
		{
			int max = packetSize - 8, pos = 0;
			do
			{
				int n = Math.Min(max, data.Length - pos);
				byte[] pkt = new byte[n + 8];
				pkt[0] = type;
				pkt[1] = (byte)(pos + n >= data.Length ? 0x01 : 0x00);
				pkt[2] = (byte)((n + 8) >> 8);
				pkt[3] = (byte)(n + 8);
				pkt[6] = ++packetId;
				Buffer.BlockCopy(data, pos, pkt, 8, n);
				net.Write(pkt, 0, pkt.Length);
				pos += n;
			} while (pos < data.Length);
		}

		void Prelogin()
		{
			// VERSION, ENCRYPTION (2 = not supported), INSTOPT, MARS (off), terminator.
			MemoryStream ms = new MemoryStream();
			int dataStart = 4 * 5 + 1; // 4 options of 5 bytes and 0xFF
			// This reply is fixed and the client's PRELOGIN options are not read: encryption is
			// always reported as not supported, where SQL Server weighs what the client asks for
			// and can encrypt.
			byte[][] values = { new byte[] { 11, 0, 0x0C, 0x38, 0, 0 }, new byte[] { 0x02 }, new byte[] { 0x00 }, new byte[] { 0x00 } };
			byte[] tokens = { 0x00, 0x01, 0x02, 0x04 };
			int off = dataStart;
			for (int i = 0; i < 4; i++)
			{
				ms.WriteByte(tokens[i]);
				ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off);
				ms.WriteByte(0); ms.WriteByte((byte)values[i].Length);
				off += values[i].Length;
			}
			ms.WriteByte(0xFF);
			foreach (byte[] v in values) ms.Write(v, 0, v.Length);
			Send(PktReply, ms.ToArray());
		}

		bool Login(byte[] m)
		{
			packetSize = BitConverter.ToInt32(m, 8);
			if (packetSize < 512 || packetSize > 32767) packetSize = 4096;
			string server = LoginString(m, 52);
			if (server.Length > 0) serverName = server;
			string database = LoginString(m, 68);
			// An empty database name falls back to master here, while SQL Server uses the login's
			// default database.
			if (database.Length == 0) database = "master";

			Tokens w = new Tokens();
			try
			{
				// No user name or password is checked: any login naming a database that PostgreSQL
				// opens is accepted, unlike SQL Server, which authenticates it.
				pg = new NpgsqlConnection(pgConnection + ";Database=" + database.ToLowerInvariant());
				pg.Open();
			}
			catch (Exception e)
			{
				w.Error(4060, 11, string.Format("Cannot open database \"{0}\" requested by the login. The login failed. ({1})", database, e.Message), serverName);
				w.Done(0xFD, DoneError, 0, 0);
				Send(w);
				return false;
			}
			w.EnvChange(1, database, "master");
			w.Byte(0xE3); w.UShort(3 + Collation.Length); w.Byte(7); w.Byte((byte)Collation.Length); w.Bytes(Collation); w.Byte(0);
			w.EnvChange(2, "us_english", "");
			// LOGINACK: SQL interface, TDS 7.4, program name and version.
			string prog = "Microsoft SQL Server";
			w.Byte(0xAD); w.UShort(1 + 4 + 1 + prog.Length * 2 + 4);
			w.Byte(1); w.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 });
			w.BVarChar(prog); w.Bytes(new byte[] { 11, 0, 0x0C, 0x38 });
			w.EnvChange(4, packetSize.ToString(), packetSize.ToString());
			w.Done(0xFD, 0, 0, 0);
			Send(w);
			return true;
		}

		static string LoginString(byte[] m, int at)
		{
			int off = BitConverter.ToUInt16(m, at), len = BitConverter.ToUInt16(m, at + 2);
			if (len == 0 || off + len * 2 > m.Length) return "";
			return Encoding.Unicode.GetString(m, off, len * 2);
		}

		static int SkipHeaders(byte[] m)
		{
			if (m.Length >= 4)
			{
				int total = BitConverter.ToInt32(m, 0);
				if (total >= 4 && total <= m.Length && total < 1024) return total;
			}
			return 0;
		}

		void Batch(byte[] m)
		{
			int at = SkipHeaders(m);
			string sql = Encoding.Unicode.GetString(m, at, m.Length - at);
			Tokens w = new Tokens();
			Execute(w, sql, new List<NpgsqlParameter>(), false);
			Send(w);
		}

		void Rpc(byte[] m)
		{
			Reader r = new Reader(m, SkipHeaders(m));
			string proc;
			int nameLen = r.UShort();
			if (nameLen == 0xFFFF)
			{
				int id = r.UShort();
				// Only special procedure id 10 is known, and any other id, such as that of
				// sp_prepare or sp_execute, becomes a name starting with # and is handled as a
				// stored procedure name, where SQL Server runs the system procedure.
				proc = id == 10 ? "sp_executesql" : "#" + id;
			}
			else proc = r.Unicode(nameLen);
			r.UShort(); // option flags

			List<KeyValuePair<string, object>> args = new List<KeyValuePair<string, object>>();
			while (r.Pos < m.Length && m[r.Pos] != 0x80 && m[r.Pos] != 0xFF && m[r.Pos] != 0xFE)
			{
				string name = r.Unicode(r.Byte());
				// The status flags are skipped, so output parameters get no RETURNVALUE token
				// back, unlike SQL Server.
				r.Byte(); // status flags
				args.Add(new KeyValuePair<string, object>(name, r.TypedValue()));
			}

			Tokens w = new Tokens();
			if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
			{
				List<NpgsqlParameter> prms = new List<NpgsqlParameter>();
				for (int i = 2; i < args.Count; i++) prms.Add(ToPg(args[i].Key, args[i].Value));
				Execute(w, args.Count > 0 ? (string)args[0].Value : "", prms, true);
			}
			else
			{
				// A stored procedure is a PostgreSQL function of the same name whose integer result
				// is the number of rows it changed; any other result goes back as a result set.
				List<NpgsqlParameter> prms = new List<NpgsqlParameter>();
				StringBuilder call = new StringBuilder("SELECT * FROM " + proc.Replace("[", "").Replace("]", "") + "(");
				for (int i = 0; i < args.Count; i++)
				{
					string name = args[i].Key.Length > 0 ? args[i].Key : "@p" + i;
					prms.Add(ToPg(name, args[i].Value));
					call.Append(i > 0 ? ", " : "").Append(name.StartsWith("@") ? name : "@" + name);
				}
				call.Append(")");
				RunProc(w, call.ToString(), proc, prms);
			}
			Send(w);
		}

		static NpgsqlParameter ToPg(string name, object value)
		{
			NpgsqlParameter p = new NpgsqlParameter();
			p.ParameterName = name.TrimStart('@');
			p.Value = value ?? DBNull.Value;
			// Strings go as untyped literals, so PostgreSQL reads them as the column they meet.
			if (value == null || value is string) p.NpgsqlDbType = NpgsqlDbType.Unknown;
			else if (value is DateTime) p.NpgsqlDbType = NpgsqlDbType.Timestamp;
			return p;
		}

		void RunProc(Tokens w, string sql, string proc, List<NpgsqlParameter> prms)
		{
			try
			{
				using (NpgsqlCommand cmd = new NpgsqlCommand(sql, pg))
				{
					foreach (NpgsqlParameter p in prms) cmd.Parameters.Add(p);
					using (NpgsqlDataReader rd = cmd.ExecuteReader())
					{
						if (rd.FieldCount == 1 && rd.GetFieldType(0) == typeof(int)
						    && rd.GetName(0).Equals(proc, StringComparison.OrdinalIgnoreCase))
						{
							long n = rd.Read() && !rd.IsDBNull(0) ? rd.GetInt32(0) : 0;
							w.Done(0xFF, DoneMore | DoneCount, 0xC4, n);
						}
						else
						{
							long rows = WriteResult(w, rd, null);
							w.Done(0xFF, DoneMore | DoneCount, 0xC1, rows);
						}
					}
				}
				// A procedure that ran always reports return status 0, rather than the value the
				// procedure returns as SQL Server reports it.
				w.Byte(0x79); w.Int(0);
				w.Done(0xFE, 0, 0xE0, 0);
			}
			catch (Exception e)
			{
				WriteError(w, e);
				w.Done(0xFE, DoneError, 0xE0, 0);
			}
		}

		void Execute(Tokens w, string tsql, List<NpgsqlParameter> prms, bool inProc)
		{
			byte done = inProc ? (byte)0xFF : (byte)0xFD;
			bool failed = false;
			foreach (SqlRewriter.Statement s in SqlRewriter.Split(tsql))
			{
				try
				{
					using (NpgsqlCommand cmd = new NpgsqlCommand(s.Sql, pg))
					{
						for (int i = 0; i < s.Params.Count; i++)
						{
							NpgsqlParameter p = prms.Find(x => x.ParameterName.Equals(s.Params[i], StringComparison.OrdinalIgnoreCase));
							if (p == null) throw new ArgumentException(string.Format("Must declare the scalar variable \"@{0}\".", s.Params[i]));
							p = p.Clone();
							p.ParameterName = "_p" + i;
							cmd.Parameters.Add(p);
						}
						using (NpgsqlDataReader rd = cmd.ExecuteReader())
						{
							if (rd.FieldCount > 0)
							{
								long rows = WriteResult(w, rd, s);
								w.Done(done, DoneMore | DoneCount, 0xC1, rows);
							}
							else
							{
								ushort cur = s.Verb == "INSERT" ? (ushort)0xC3 : s.Verb == "DELETE" ? (ushort)0xC4 : s.Verb == "UPDATE" ? (ushort)0xC5 : (ushort)0xC1;
								w.Done(done, DoneMore | DoneCount, cur, Math.Max(0, rd.RecordsAffected));
							}
						}
					}
				}
				catch (Exception e)
				{
					WriteError(w, e);
					w.Done(done, DoneMore | DoneError, 0, 0);
					failed = true;
					break;
				}
			}
			if (inProc)
			{
				w.Byte(0x79); w.Int(failed ? -6 : 0);
				w.Done(0xFE, failed ? DoneError : (ushort)0, 0xE0, 0);
			}
			else w.Done(0xFD, failed ? DoneError : (ushort)0, 0, 0);
		}

		void WriteError(Tokens w, Exception e)
		{
			PostgresException pe = e as PostgresException;
			int number = 50000;
			string text = e.Message;
			if (e is ArgumentException) number = 137;
			if (pe != null)
			{
				text = pe.MessageText;
				switch (pe.SqlState)
				{
					case "42P01": number = 208; break;    // Invalid object name
					case "42703": number = 207; break;    // Invalid column name
					case "42601": number = 102; break;    // Incorrect syntax
					case "42883": number = 195; break;    // not a recognized function
					case "23505": number = 2627; break;   // unique key violation
					case "23502": number = 515; break;    // cannot insert NULL
					case "23503": number = 547; break;    // constraint conflict
					case "22P02": case "22007": case "22008": number = 245; break; // conversion failed
					case "22001": number = 8152; break;   // string would be truncated
					case "22012": number = 8134; break;   // divide by zero
				}
			}
			Console.Error.WriteLine("TdsServer: error {0}: {1}", number, text);
			w.Error(number, 16, text, serverName);
		}

		static readonly string[] Unnamed = { "?column?", "case", "left", "isnull", "coalesce", "count", "sum", "max", "min", "avg", "getdate", "datediff", "tsql_datetime", "tsql_style" };

		/// <summary>Sends one result set and returns its number of rows.</summary>
		static long WriteResult(Tokens w, NpgsqlDataReader rd, SqlRewriter.Statement s)
		{
			int n = rd.FieldCount;
			List<object[]> rows = new List<object[]>();
			while (rd.Read())
			{
				object[] row = new object[n];
				for (int i = 0; i < n; i++)
				{
					object v;
					try { v = rd.GetValue(i); }
					catch (InvalidCastException) { v = rd.GetProviderSpecificValue(i).ToString(); }
					if (v is TimeSpan) v = BaseDate + (TimeSpan)v;
					row[i] = v;
				}
				rows.Add(row);
			}

			// Column types: int, bigint (only when a value needs it), decimal, float, bit,
			// datetime and nvarchar for everything else.
			char[] kind = new char[n];
			int[] scale = new int[n];
			for (int i = 0; i < n; i++)
			{
				Type t = rd.GetFieldType(i);
				if (t == typeof(TimeSpan)) t = typeof(DateTime);
				kind[i] = t == typeof(int) || t == typeof(short) || t == typeof(long) ? 'i'
					: t == typeof(decimal) ? 'd' : t == typeof(double) || t == typeof(float) ? 'f'
					: t == typeof(bool) ? 'b' : t == typeof(DateTime) ? 't' : 's';
				foreach (object[] row in rows)
				{
					object v = row[i];
					if (v == null || v is DBNull) continue;
					if (kind[i] == 'i' && v is long && ((long)v > int.MaxValue || (long)v < int.MinValue)) kind[i] = 'l';
					if (kind[i] == 'd') scale[i] = Math.Max(scale[i], (decimal.GetBits((decimal)v)[3] >> 16) & 0xFF);
					if (kind[i] == 's' && Convert.ToString(v).Length > 4000) kind[i] = 'p';
				}
			}

			w.Byte(0x81); w.UShort(n);
			for (int i = 0; i < n; i++)
			{
				// Every column goes out with user type 0 and the nullable flag set, and with a
				// wire type chosen from the .NET type and the values read, rather than the
				// column's declared type and nullability as SQL Server sends them.
				w.Int(0); w.UShort(0x0001);
				switch (kind[i])
				{
					case 'i': w.Byte(0x26); w.Byte(4); break;
					case 'l': w.Byte(0x26); w.Byte(8); break;
					case 'd': w.Byte(0x6A); w.Byte(17); w.Byte(38); w.Byte((byte)scale[i]); break;
					case 'f': w.Byte(0x6D); w.Byte(8); break;
					case 'b': w.Byte(0x68); w.Byte(1); break;
					case 't': w.Byte(0x6F); w.Byte(8); break;
					case 'p': w.Byte(0xE7); w.UShort(0xFFFF); w.Bytes(Collation); break;
					default: w.Byte(0xE7); w.UShort(8000); w.Bytes(Collation); break;
				}
				string name = rd.GetName(i);
				string orig;
				if (Array.IndexOf(Unnamed, name) >= 0) name = "";
				else if (s != null && s.Names.TryGetValue(name, out orig)) name = orig;
				else name = name.ToUpperInvariant();
				w.BVarChar(name);
			}

			foreach (object[] row in rows)
			{
				w.Byte(0xD1);
				for (int i = 0; i < n; i++)
				{
					object v = row[i];
					bool isNull = v == null || v is DBNull;
					switch (kind[i])
					{
						case 'i': if (isNull) w.Byte(0); else { w.Byte(4); w.Int(Convert.ToInt32(v)); } break;
						case 'l': if (isNull) w.Byte(0); else { w.Byte(8); w.Bytes(BitConverter.GetBytes(Convert.ToInt64(v))); } break;
						case 'f': if (isNull) w.Byte(0); else { w.Byte(8); w.Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); } break;
						case 'b': if (isNull) w.Byte(0); else { w.Byte(1); w.Byte((byte)((bool)v ? 1 : 0)); } break;
						case 'd': if (isNull) w.Byte(0); else { w.Byte(17); w.Decimal((decimal)v, scale[i]); } break;
						case 't':
							if (isNull) w.Byte(0);
							else
							{
								DateTime d = (DateTime)v;
								TimeSpan span = d - BaseDate;
								int days = (int)Math.Floor(span.TotalDays);
								w.Byte(8); w.Int(days);
								w.Int((int)Math.Round((d - BaseDate.AddDays(days)).TotalMilliseconds * 0.3));
							}
							break;
						case 'p':
							if (isNull) w.Bytes(BitConverter.GetBytes(ulong.MaxValue));
							else
							{
								byte[] b = Encoding.Unicode.GetBytes(Convert.ToString(v));
								w.Bytes(BitConverter.GetBytes((ulong)b.Length));
								if (b.Length > 0) { w.Int(b.Length); w.Bytes(b); }
								w.Int(0);
							}
							break;
						default:
							if (isNull) w.UShort(0xFFFF);
							else
							{
								string str = v is DateTime ? ((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss") : Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture);
								byte[] b = Encoding.Unicode.GetBytes(str);
								w.UShort(b.Length); w.Bytes(b);
							}
							break;
					}
				}
			}
			return rows.Count;
		}

		/// <summary>Token stream written little-endian, as TDS wants it.</summary>
		class Tokens
		{
			readonly MemoryStream ms = new MemoryStream();
			public byte[] ToArray() { return ms.ToArray(); }
			public void Byte(byte b) { ms.WriteByte(b); }
			public void Bytes(byte[] b) { ms.Write(b, 0, b.Length); }
			public void UShort(int v) { Byte((byte)v); Byte((byte)(v >> 8)); }
			public void Int(int v) { Bytes(BitConverter.GetBytes(v)); }
			public void BVarChar(string s) { Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
			public void UsVarChar(string s) { UShort(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

			public void EnvChange(byte type, string now, string old)
			{
				Byte(0xE3); UShort(1 + 1 + now.Length * 2 + 1 + old.Length * 2);
				Byte(type); BVarChar(now); BVarChar(old);
			}

			public void Done(byte token, ushort status, ushort curCmd, long rows)
			{
				Byte(token); UShort(status); UShort(curCmd); Bytes(BitConverter.GetBytes(rows));
			}

			public void Error(int number, byte cls, string text, string server)
			{
				if (text.Length > 4000) text = text.Substring(0, 4000);
				if (server.Length > 128) server = server.Substring(0, 128);
				Byte(0xAA);
				UShort(4 + 1 + 1 + 2 + text.Length * 2 + 1 + server.Length * 2 + 1 + 4);
				// State and line number are always 1 and the procedure name is empty, where SQL
				// Server reports the actual ones.
				Int(number); Byte(1); Byte(cls); UsVarChar(text); BVarChar(server); BVarChar(""); Int(1);
			}

			public void Decimal(decimal v, int scale)
			{
				Byte((byte)(v < 0 ? 0 : 1));
				decimal m = Math.Abs(v);
				for (int i = 0; i < scale; i++) m *= 10;
				int[] bits = decimal.GetBits(decimal.Truncate(m));
				Int(bits[0]); Int(bits[1]); Int(bits[2]); Int(0);
			}
		}

		/// <summary>Reads the values of RPC parameters.</summary>
		class Reader
		{
			readonly byte[] m;
			public int Pos;
			public Reader(byte[] m, int pos) { this.m = m; Pos = pos; }
			public byte Byte() { return m[Pos++]; }
			public int UShort() { int v = m[Pos] | (m[Pos + 1] << 8); Pos += 2; return v; }
			public int Int() { int v = BitConverter.ToInt32(m, Pos); Pos += 4; return v; }
			public string Unicode(int chars) { string s = Encoding.Unicode.GetString(m, Pos, chars * 2); Pos += chars * 2; return s; }
			byte[] Take(int n) { byte[] b = new byte[n]; Buffer.BlockCopy(m, Pos, b, 0, n); Pos += n; return b; }

			byte[] Plp()
			{
				ulong total = BitConverter.ToUInt64(m, Pos); Pos += 8;
				if (total == ulong.MaxValue) return null;
				MemoryStream ms = new MemoryStream();
				int chunk;
				while ((chunk = Int()) != 0) ms.Write(Take(chunk), 0, chunk);
				return ms.ToArray();
			}

			static long Le(byte[] b, int from, int n)
			{
				long v = 0;
				for (int i = n - 1; i >= 0; i--) v = (v << 8) | b[from + i];
				return v;
			}

			static DateTime Date3(byte[] b, int at) { return new DateTime(1, 1, 1).AddDays(Le(b, at, 3)); }

			public object TypedValue()
			{
				byte type = Byte();
				switch (type)
				{
					case 0x30: return (int)Byte();
					case 0x34: return (int)(short)UShort();
					case 0x38: return Int();
					case 0x7F: { long v = BitConverter.ToInt64(m, Pos); Pos += 8; return v; }
					case 0x32: return Byte() != 0;
					case 0x3E: { double v = BitConverter.ToDouble(m, Pos); Pos += 8; return v; }
					case 0x3D: { int d = Int(); int t = Int(); return BaseDate.AddDays(d).AddMilliseconds(t / 0.3); }
					case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
					{
						Byte(); // max length
						int len = Byte();
						if (len == 0) return null;
						byte[] b = Take(len);
						switch (type)
						{
							case 0x26: return len == 8 ? (object)BitConverter.ToInt64(b, 0) : len == 4 ? BitConverter.ToInt32(b, 0) : len == 2 ? BitConverter.ToInt16(b, 0) : (int)b[0];
							case 0x68: return b[0] != 0;
							case 0x6D: return len == 4 ? (double)BitConverter.ToSingle(b, 0) : BitConverter.ToDouble(b, 0);
							case 0x6E: return len == 4 ? BitConverter.ToInt32(b, 0) / 10000m : ((decimal)(((long)BitConverter.ToInt32(b, 0) << 32) | (uint)BitConverter.ToInt32(b, 4))) / 10000m;
							case 0x6F:
								if (len == 4) return BaseDate.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2));
								return BaseDate.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) / 0.3);
							default: return new Guid(b);
						}
					}
					case 0x6A: case 0x6C:
					{
						Byte(); Byte(); int scale = Byte();
						int len = Byte();
						if (len == 0) return null;
						byte[] b = Take(len);
						decimal v = new decimal(BitConverter.ToInt32(b, 1), len > 5 ? BitConverter.ToInt32(b, 5) : 0, len > 9 ? BitConverter.ToInt32(b, 9) : 0, b[0] == 0, (byte)scale);
						return v;
					}
					case 0x28: { int len = Byte(); if (len == 0) return null; return Date3(Take(3), 0); }
					case 0x29: case 0x2A: case 0x2B:
					{
						int scale = Byte();
						int len = Byte();
						if (len == 0) return null;
						byte[] b = Take(len);
						int tlen = scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
						long t = Le(b, 0, tlen);
						for (int i = scale; i < 7; i++) t *= 10;
						if (type == 0x29) return BaseDate.AddTicks(t);
						return Date3(b, tlen).AddTicks(t);
					}
					case 0xA7: case 0xAF: case 0xE7: case 0xEF: case 0xA5: case 0xAD:
					{
						int max = UShort();
						bool text = type != 0xA5 && type != 0xAD;
						if (text) Take(5);
						byte[] b;
						if (max == 0xFFFF) b = Plp();
						else { int len = UShort(); b = len == 0xFFFF ? null : Take(len); }
						if (b == null) return null;
						if (!text) return b;
						// The five collation bytes were skipped, and single-byte text is decoded
						// as ISO 8859-1, whereas SQL Server decodes it by the code page its
						// collation names.
						return type == 0xE7 || type == 0xEF ? Encoding.Unicode.GetString(b) : Encoding.GetEncoding(28591).GetString(b);
					}
					default:
						throw new NotSupportedException("TDS parameter type 0x" + type.ToString("X2"));
				}
			}
		}
	}
}
