/*
 * Wraps one SqlConnection and one reused SqlCommand so callers can run SQL text and stored
 * procedures against the ACDDB database. The connection string is either built from appSettings or
 * passed in. Callers must call DBOpen before the Execute methods, except ExecuteDataSet, and
 * DBClose afterwards. DB_BeginTransaction enlists the shared command, so later Execute calls run
 * inside the transaction until DBCommit or DBRollBack. Parameters added through AddSqlParameter
 * stay on the shared command until ExecuteProc clears them.
 */
using System;
using System.Data.SqlClient;
using System.Configuration;
using System.Data;

namespace WFM70
{
	/// <summary>
	/// DBLib의 요약 설명입니다.
	/// </summary>
	public class DBLib
	{
		SqlConnection   conn;
		SqlTransaction  Trans;
		SqlCommand		command;
	
		//기본 Constructor
		public DBLib() 
		{
			// web.config기반 System Connection 불러오기.
			string Database = System.Configuration.ConfigurationSettings.AppSettings["Database"] ;
			// "local" in any letter case becomes "(local)", the SQL Server name for the default
			// instance on this machine.
			if (Database.ToLower() == "local") Database = "(local)";
			// A missing key returns null, and the Trim or ToLower call then throws.
			string InstanceName = ConfigurationSettings.AppSettings["InstanceName"].Trim();
			// For example, "(local)" with instance "SQLEXPRESS" gives server=(local)\SQLEXPRESS,
			// while an empty instance leaves just the host.
			if (InstanceName.Length > 0) InstanceName = "\\" + InstanceName;
			string strConn = "server={0}{1}; database=ACDDB; User ID={2}; Password={3};";
			strConn = string.Format(strConn, Database, InstanceName, ConfigurationSettings.AppSettings["DBUserID"], ConfigurationSettings.AppSettings["DBPassword"]);

			// This single command is shared by every Execute method, and each call overwrites its
			// Connection, CommandType and CommandText.
			command = new SqlCommand();
			conn = new SqlConnection(strConn); 
		}

		//Database 및 연결
		// 니들이 여기서 Exception을 잡겠는가 위에서 잡겠는가?
		// 어디선가 에러나면 전체 시스템이 중지 될 터인데...
		// # 이판단은 본인이 하도록 함.
		public DBLib(string strsource) 
		{
			command = new SqlCommand();
			conn = new SqlConnection(strsource); 
		}

		//Open Connection
		public void DBOpen() 
		{
			// Every exception is rethrown, so open failures reach the caller.
			try
			{
				conn.Open();
			}
			catch(InvalidOperationException s)
			{
				throw(s);
			}
			catch(SqlException ex)
			{
				throw(ex);
			}
			catch(Exception ex)
			{
				throw(ex);
			}
		}

		//Close Connection
		public void DBClose() 
		{
			conn.Close();
		}
	
		//Commit Transaction
		public void DBCommit() 
		{
			// Requires a prior DB_BeginTransaction; otherwise Trans is null.
			Trans.Commit();
		}

		//Rollback Transaction
		public void DBRollBack() 
		{
			Trans.Rollback();
		}

		//Begin Transaction
		public void DB_BeginTransaction()
		{
			// The connection must already be open, and attaching the transaction to the command
			// makes later Execute calls part of it.
			Trans = conn.BeginTransaction();		
			command.Transaction = Trans;
		}

		//SQL 실행
		public int ExecuteSQL(string sql) 
		{
			command.Connection = conn;
			command.CommandType = CommandType.Text;
			command.CommandText = sql;
			
			return(command.ExecuteNonQuery());
		}

		//쿼리 실행
		public SqlDataReader ExecuteReader(string sql) 
		{
			command.Connection = conn;
			command.CommandType = CommandType.Text;
			command.CommandText = sql;
            
			// The caller must close the reader before the connection runs another command.
			return(command.ExecuteReader());
		}
		
		public int ExecuteScalar(string sql)
		{
			command.Connection = conn;
			command.CommandType = CommandType.Text;
			command.CommandText = sql;
			// The first column of the first row must be a non-null int, or the cast throws.
			int result = (int)command.ExecuteScalar();
			return result;
		}

		//쿼리 실행 Datset
		public DataSet ExecuteDataSet(string sql) 
		{
			SqlDataAdapter myadapter = new SqlDataAdapter();

			command.Connection     = conn;
			command.CommandType     = CommandType.Text;
			command.CommandText          = sql;
			myadapter.SelectCommand = command;

			DataSet result = new DataSet();
			// Fill opens a closed connection itself and closes it again, so DBOpen is not needed
			// here.
			myadapter.Fill(result);
			return(result);
		}
		
		//Stored Procedure 실행
		public int ExecuteProc(string proc_name) 
		{
			command.Connection = conn;
			command.CommandType = CommandType.StoredProcedure;
			command.CommandText = proc_name;
			
			SqlDataReader reader = command.ExecuteReader();
			reader.Close();

			// Clearing means each procedure call needs its parameters added again.
			command.Parameters.Clear();

			// db에 insert, update된 갯수를 넘겨 준다.

			return(reader.RecordsAffected);
		}

		public SqlParameter AddSqlParameter(SqlParameter parm)
		{
			return command.Parameters.Add(parm);
		}

		//"pub_extnum" Select를 위해 추가
		public string ExecuteReaderOneRow(string sql)
		{
			string result = null;

			command.Connection = conn;
			command.CommandType = CommandType.Text;
			command.CommandText = sql;

			SqlDataReader dr;
			dr = command.ExecuteReader();
			// Concatenates the first column of every row, so rows "12" and "34" give "1234", and
			// no rows give null.
			while (dr.Read())
				result += dr[0].ToString();
			dr.Close();

			return result;
		}
	}
}
