/*
 * Static helpers for web pages: binding drop-down lists, collecting checked DataGrid rows, writing
 * a daily text log, building SQL text fragments, reshaping date strings by language code and
 * stepping base-36 style IDs. WritePageLog gathers session and client details and passes them to
 * WriteLog. WriteLog appends a line under the application's Log folder, then deletes the
 * first-named log file once a configured count is exceeded. The static fields are shared by every
 * request in the application domain.
 */
using System;
using System.Data;
using System.Configuration;
using System.IO;
using System.Text;
using System.Collections;
using System.Security.Cryptography;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Xml;
using WFM70.Lib;

namespace WFM70.Lib
{
	public class CommLib
	{
		//=======================================================
		private static string strServerMode = null;
		private static string strMoniStartTime = null;
		/// <summary>
		/// -1 marks the LogLimitCount setting as not yet read. WriteLog loads it once, and 0 turns
		/// pruning off; 0 is also used for a missing or invalid setting.
		/// </summary>
		private static int stLogFileCountLimit = -1;
		//=======================================================
		private const string ERR_PAGE = "ErrorPage.aspx";
        		
		public CommLib()
		{
		}

		public static void RetrieveDDL(string connstr, DropDownList DDList, string Sql, string Text, string Value)
		{
			try
			{
				// A DBLib is opened and closed on each call, and any exception is caught and
				// discarded, so the caller sees no error.
				DBLib db = new DBLib(connstr);
				db.DBOpen();

				DataSet ccDs = db.ExecuteDataSet(Sql);
				db.DBClose();

				DDList.DataSource = ccDs.Tables[0].DefaultView;
				DDList.DataTextField = Text;
				DDList.DataValueField = Value;

				DDList.DataBind();
			}
			catch
			{ }
			finally
			{ }
		}

		public static void RetrieveDDL(string connstr, DropDownList DDList, string Sql, string Text, string Value, bool bHasEmpty)
		{
			try
			{
				DBLib db = new DBLib(connstr);
				db.DBOpen();

				DataSet ccDs = db.ExecuteDataSet(Sql);
				db.DBClose();

				DDList.DataSource = ccDs.Tables[0].DefaultView;
				DDList.DataTextField = Text;
				DDList.DataValueField = Value;

				DDList.DataBind();
				// The blank entry is inserted after DataBind, which rebuilds the item list, so the
				// entry stays at index 0 with an empty value.
				if(bHasEmpty)
				{
					DDList.Items.Insert(0, new ListItem("----------------", ""));
				}
			}
			catch
			{ }
			finally
			{ }
		}
        
		public static void RetrieveDDL(Page Form, DropDownList DDList, DataTable dataTable, string Text, string Value, bool bHasEmpty)
		{
			try
			{
				DDList.DataSource = dataTable.DefaultView;
				DDList.DataTextField = Text;
				DDList.DataValueField = Value;

				DDList.DataBind();
				if(bHasEmpty)
				{
					DDList.Items.Insert(0, new ListItem("----------------", ""));
				}
			}
			catch(Exception e1)
			{
				CommLib.WritePageLog(Form, "CommLib Error: {0}\r\n{1}", e1.Message, e1.StackTrace);
				return;
			}
			finally
			{ }
		}

		/// <summary>
		/// Returns the indices of DataGrid items whose first control with id cb_id is a checked
		/// CheckBox; for example, rows 0 and 2 checked gives [0, 2]. A control with that id that is
		/// not a CheckBox makes the cast throw.
		/// </summary>
		public static ArrayList GetCheckedBox(DataGrid DGrid, string cb_id)
		{
			ArrayList rList =  new ArrayList();
			CheckBox cb = null;

			for(int loop = 0 ; loop < DGrid.Items.Count ; loop++ )
			{
				cb = null;
				foreach(TableCell tc in DGrid.Items[loop].Cells)
				{
					if( (cb = (CheckBox) tc.FindControl(cb_id)) != null )
					{
						break;
					}
				}
				if( cb != null && cb.Checked == true )
				{
					rList.Add(loop);
				}
			}
			return rList;
		}
        

		private static int GetLogFileCnt(string LogDName, string Date)
		{
			string[] arList = System.IO.Directory.GetFiles(LogDName);
			string onlyFileName;
			int iRetVal = 0;

			foreach(string fName in arList)
			{
				onlyFileName = Path.GetFileName(fName);
				if(onlyFileName.Length >= 15)
				{
					// Names are LOG followed by a date, so Date is compared ordinally starting at
					// index 3, and names shorter than 15 characters are skipped.
					if( String.CompareOrdinal( onlyFileName, 3, Date, 0, Date.Length) == 0 )
						iRetVal++;
				}
			}
			return iRetVal;
		}

		/// <summary>
		/// Returns the full path of the LOG{Date}*.log file that sorts first, or "" when none
		/// match. With yyyyMMdd names, the first in sort order is the oldest day.
		/// </summary>
		private static string GetFirstLogFile(string LogDName, string Date)
		{
			string pattern = String.Format( "LOG{0}*.log", Date );
			string[] saList = Directory.GetFiles( LogDName, pattern );
			
			if(saList.Length == 0)
			{
				return "";
			}

			ArrayList list = new ArrayList(saList);
			list.Sort();

			return Convert.ToString(list[0]);
		}

		public static void WritePageLog(Page page, string msgFormat, params object[] args)
		{
			string id = "-";
			string name = "-";
			string client_ip = "-";

			string msg = "";
			if(page != null) {
				msg = "(" + page.ToString() + ") ";
			
				try
				{
					id		 = Convert.ToString(page.Session["s_Agent_ID"]);
					name     = Convert.ToString(page.Session["s_Agent_Name"]);
					client_ip= page.Request.UserHostAddress;
				}
				catch(Exception)
				{
					// If session or request access throws, all three values fall back to '-'
					// rather than keeping partial values.
					id = "-";
					name = "-";
					client_ip = "-";
				}
			} else {
				msg = "(-) ";
			}

			msg = msg + msgFormat;

			WriteLog(id, name, client_ip, msg, args);
		}

		public static void WriteLog(string id, string name, string client_ip, string msgFormat, params object[] args)
		{
			HttpContext page = HttpContext.Current;

			string appPath = String.Format("{0}/Log", page.Request.ApplicationPath);
			string logPath = page.Server.MapPath( appPath );
		
			if(stLogFileCountLimit == -1)
			{
				try 
				{ 
					stLogFileCountLimit = Convert.ToInt32(ConfigurationSettings.AppSettings.Get("LogLimitCount")); 
				}
				catch(FormatException) 
				{
					stLogFileCountLimit = 0;        
				}
				catch(OverflowException)
				{
					stLogFileCountLimit = 0;
				}
			}

			string date = String.Format("{0:yyyyMMdd}", DateTime.Today);
			// One file is written per day, and FileShare.ReadWrite lets concurrent requests append
			// to it.
			string fullPath = String.Format("{0}\\LOG{1}.log", logPath, date);		

			FileStream stream = new FileStream(fullPath, FileMode.Append, FileAccess.Write, FileShare.ReadWrite);
			TextWriter writer = TextWriter.Synchronized(new StreamWriter(stream, Encoding.Default));

			// Each line starts with HH:mm:ss.fff and then {name-id,client_ip}. The doubled braces
			// write literal braces, and the quoted colons ignore the culture's time separator.
			writer.Write("{0:HH':'mm':'ss}.{1:D3} {{{2}-{3},{4}}} ", DateTime.Now, DateTime.Now.Millisecond, name, id, client_ip);
			writer.WriteLine(msgFormat, args);
			writer.Flush();
			writer.Close();
			
			// Pruning runs after the write and deletes at most one file per call, so a folder
			// several files over the limit shrinks by one file per logged line.
			if(stLogFileCountLimit != 0  && stLogFileCountLimit < GetLogFileCnt(logPath,""))
			{
				File.Delete(GetFirstLogFile(logPath,""));
			}
		}

		/// <summary>
		/// Returns an INSERT into SMC_ADMIN_LOG without running it. Remark loses its single quotes
		/// and is cut to 126 characters, so a 200-character remark keeps its first 126. Quotes in
		/// user are doubled, and the IP comes from the current request.
		/// </summary>
		public static string SendLog(string user, int nFlag, string Remark) 
		{
			string IP = HttpContext.Current.Request.UserHostAddress;
			// 계정 사용의 로그 코드 및 기타 항목 
			// 516 : AGENT 로그인
			// 614 : AGENT 로그 off

			// 1500 : AGENT 테이블 수정  -- 사용 중지 
			// 1501 : AGENT 테이블 insert  -- 사용 중지

			// 1510 : AGENT_Skill 테이블 수정
			// 1511 : AGENT_Skill 테이블 insert
			// 1512 : AGENT_Skill 테이블 delete

			// 1600 : judge delete
			// 1601 : judge insert
			// 1610 : judge update

			// 1800 : 평가 항목 추가
			// 1801 : 평가 항목 수정
			// 1802 : 평가 항목 삭제
			// 1810 : 평가 수량 설정

			// 1900 : 평가 제외 등록/수정
			// 1901 : 평가 제외 등록/삭제

			// 2501 : DB 레코드 삭제 
			// 2502 : DB 레코드 수정
			// 2503 : DB 레코드 등록


			string tmp = Remark.Replace("'","");
			if(tmp.Length > 126)
			{
				tmp = tmp.Substring(0, 126);
			}

			string safeUser = (user == null) ? null : user.Replace("'", "''");
			
			string szSql = " INSERT INTO SMC_ADMIN_LOG (LOG_DT, AGENT_ID, IP_ADDR, LOG_FLAG, REMARK) " +
				" Values (GetDate(), '" + safeUser + "', '" + IP + "', '" + nFlag.ToString() + "', '" + tmp + "')";

			return	szSql;
		}

		/// <summary>
		/// Builds a SQL IN list from ';'-separated text, doubling quotes, so "a;b'c;" becomes
		/// ('a','b''c'). One trailing ';' is dropped first, and empty input gives ('-').
		/// </summary>
		public static String MakeMultiSelect(string sListData)
		{
			string retStr = "";
			string sTmp = sListData;

			if( sTmp == "" )
			{
				retStr = "('-')";
			}
			else
			{
				int pos = sListData.LastIndexOf(";");
				if (pos == sListData.Length - 1)
				{
					sTmp = sListData.Substring(0,pos);
				}

				string[] arTmp = sTmp.Split(';');
				for(int i = 0; i < arTmp.Length; i++)
				{
					arTmp[i] = String.Format( "'{0}'", arTmp[i].Replace("'", "''") );
				}
			
				retStr = String.Format("({0})", String.Join( ",", arTmp ));
			}

			return retStr;
		}

		/// <summary>
		/// Builds the display form of the same list: "a;b;" becomes "a / b", and empty input gives
		/// "".
		/// </summary>
		public static string MakeMultiParam( string sData )
		{
			if( sData.Length < 1 )
			{
				return "";
			}

			string sTmp = sData;
			int pos = sTmp.LastIndexOf(";");

			if( pos == sTmp.Length - 1 )
			{
				sTmp = sTmp.Substring(0,pos);
			}

			return sTmp.Replace( ";", " / " );
		}

		private static XmlDocument reLoadXml(string xmlFile)
		{
			XmlDocument _oDoc = new XmlDocument();
			XmlTextReader _oTextReader = null;

			try
			{
				_oTextReader = new XmlTextReader(xmlFile);
				// With no resolver, external DTDs and entities referenced by the file are not
				// fetched.
				_oTextReader.XmlResolver = null;
				_oTextReader.WhitespaceHandling = WhitespaceHandling.None;
				_oTextReader.Read();
				_oDoc.Load(_oTextReader);

				return _oDoc;
			}
			catch
			{
				throw;
			}
			finally
			{
				if(_oTextReader != null)
				{
					_oTextReader.Close();
				}
			}
		}


		public static string GetServerMode()
		{
			return strServerMode;
		}

		public static void SetMoniStartTime(string sStartTime)
		{
			strMoniStartTime = sStartTime;
		}

		public static string GetMoniStartTime()
		{
			return strMoniStartTime;
		}

		//날짜표현방식을 변경
		public static string TrimDateString(string val, string langtype)
		{
			string retStr = "";
			// Input shorter than 10 characters returns today's date as yyyyMMdd.
			if(val.Length < 10)   return ( DateTime.Now.ToString("yyyyMMdd"));

			string sTemp = "";
			string format="";
			char dtseparator;
			
			switch(langtype)
			{
				case "ko":
					dtseparator='-';
					break;

				case "de":
					dtseparator='.';
					break;
				default:
					dtseparator='/';
					break;
			}

			string[] tmps = val.Split(dtseparator);
			// The separator chosen above splits the input, and the format reorders the parts to
			// yyyyMMdd. For en-us, "MM/dd/yyyy" splits into MM, dd, yyyy and {2}{0}{1} joins them.
			// Fewer than three parts throws IndexOutOfRangeException.
			switch(langtype)
			{
				case "en-au":
					format="{2}{1}{0}";
					break;

				case "en-us":
					format="{2}{0}{1}";
					break;

				case "ko":
					format="{0}{1}{2}";
					break;

				case "de":
					format="{2}{1}{0}";
					break;
				default:
					format="{2}{1}{0}";
					break;
			}

			sTemp=String.Format(format, tmps[0], tmps[1], tmps[2]);

			retStr = sTemp;
			return retStr;
		}

		//날짜표현방식을 변경
		public static string ReformDateString(string val, string langtype)  
		{
			string retStr = val;

			// Input is read as 4+2+2 characters (szDd, szMm, szYy) and laid out per language;
			// en-us turns yyyyMMdd into MM/dd/yyyy. Shorter input is returned as is.
			if(val.Length < 8)  return val;

			string sTemp = "";
			string szDd = val.Substring(0,4);
			string szMm = val.Substring(4,2);
			string szYy = val.Substring(6,2);
			string format="";

			switch(langtype)
			{
				case "en-au":
					format="{2}/{1}/{0}";
					break;

				case "en-us":
					format="{1}/{2}/{0}";
					break;

				case "ko":
					format="{0}-{1}-{2}";
					break;

				case "de":
					format="{2}.{1}.{0}";
					break;
				default:
					format="{2}/{1}/{0}";
					break;
			}
            
			sTemp=String.Format(format, szDd, szMm, szYy);

			retStr = sTemp;
			return retStr;
		}

		/// <summary>
		/// These are SQL Server CONVERT styles: 103 dd/mm/yyyy, 101 mm/dd/yyyy, 120 yyyy-mm-dd
		/// hh:mi:ss and 104 dd.mm.yyyy. Unknown codes get 103.
		/// </summary>
		public static String GetDateFormat(string langtype)
		{
			string format;

			switch (langtype)
			{
				case "en-au":
					format="103";
					break;

				case "en-us":
					format="101";
					break;

				case "ko":
					format="120";
					break;

				case "de":
					format="104";
					break;
				default:
					format="103";
					break;
			}

			return format;
		}

		public static String GetLongDateFormat(string langtype, string field)
		{
			string dateFormat;

			switch (langtype)
			{
				case "en-au":
					dateFormat="103";
					break;

				case "en-us":
					dateFormat="101";
					break;

				case "ko":
					dateFormat="120";
					break;

				case "de":
					dateFormat="104";
					break;
				default:
					dateFormat="103";
					break;
			}

			// VARCHAR(10) keeps only the date part, so style 120 is cut to yyyy-mm-dd. Two spaces
			// and style 8 hh:mi:ss follow, and field is inserted as raw SQL text.
			return String.Format( "CONVERT(VARCHAR(10), {0}, {1})+'  '+CONVERT(VARCHAR, {0}, 8)", field, dateFormat  );
		}

		public static int StrToInt(string Val1,int DefVal)
		{
			int retVal=-1;
			try
			{
				retVal=int.Parse(Val1);
			}
			catch
			{
				retVal=DefVal;
			}
			return retVal;
		}

		//기존 Id에 대해 다음 순차 아이디
		public static string GenerateAcdStyleId(string PreId)
		{
			string sVal = PreId;
			char cVal = '0';

			char[] charcode = sVal.ToCharArray();

			// This is a base-36 increment with carry from the right. A char that can advance is
			// replaced and the loop stops, while a 'Z' becomes '0' and carries left. "A9Z" gives
			// "AA0", and "ZZ" wraps to "00" without growing.
			for( int loop = charcode.Length - 1 ; loop >= 0 ; loop-- )
			{
				cVal = IncStr(charcode[loop]);

				if( cVal != '0' )
				{
					charcode[loop] = cVal;
					break;
				}

				// A char outside 0-9 and A-Z also gets '0' from IncStr but stays unchanged, so the
				// carry passes over it to the next char on the left.
				if( charcode[loop] == 'Z' )
				{
					charcode[loop] = '0';
				}
			}

			string sTmp = "";
         	
			foreach(char ch in charcode)
			{
				sTmp += ch.ToString();
			}
			return sTmp;
		}

		//한 자리 캐릭터 증가 ABC_FFF ->ABC_FFG
		private static char IncStr(char Val)
		{
			// Only 0-9 and uppercase A-Z advance, with '9' going to 'A'. 'Z' and any other char
			// return '0', which the caller treats as a carry.
			char retVal=Val;
			string Pad="0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ";
			int nVal=Pad.IndexOf(retVal);

			if(nVal != -1 && nVal < Pad.Length - 1)
			{
				retVal=Pad[nVal+1];
			}
			else
			{
				retVal='0';
			}

			return retVal;
		}
	}
}
