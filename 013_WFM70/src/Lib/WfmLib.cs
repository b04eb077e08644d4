using System;
using System.Collections;
using System.Resources;
using System.Security.Cryptography;
using System.Web;
using System.Web.SessionState;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using System.Web.Security;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Text;
using System.Web.UI;


namespace WFM70.Lib
{
	/// <summary>
	/// Summary description for WfmLib.
	/// </summary>
	public class WfmLib
	{
		public WfmLib()
        { }

        /// <summary>
        /// To avoid the repeated register client script for same key
        /// </summary>
        /// <param name="curpage">current page object</param>
        /// <param name="key">script key</param>
        /// <param name="script">javascript</param>
        public static void ExRegisterClientScriptBlock( Page curpage, string key, string script)
		{
		  // The first script registered under a key wins, and later calls with the same key are
		  // ignored.
		  if( ! curpage.IsClientScriptBlockRegistered(key) )
			  curpage.RegisterClientScriptBlock(key, script);
		}

		/// <summary>
		/// Fetch the integer value from one string, return default value
		/// if convert error
		/// </summary>
		/// <param name="s"></param>
		/// <param name="def">default value</param>
		/// <returns></returns>
		public static int sTi(string s, int def)
		{
			// Null, non-numeric and out-of-range input all give def, parsed in the current
			// culture: "42" gives 42, while "4.2" and "3000000000" give def.
			try
			{
				return int.Parse(s);
			}
			catch
			{
				return def;
			}
		}

		/// <summary>
		/// 字串 -> Double (帶預設值)
		/// </summary>
		/// <param name="Str">字串</param>
		/// <param name="DefVal">預設值</param>
		/// <returns>轉型後值</returns>
		public static double StrToDoubleDef( string Str, double DefVal)
		{
			// Null or unparsable text leaves DefVal, and parsing follows the current culture.
			double D = DefVal;
			try { D = Double.Parse(Str); }
			catch{}
			return D;
		}

		/// <summary>
		/// Get checked list from datagrid object for update or deletion
		/// </summary>
		/// <param name="Grid">DataGrid</param>
		/// <param name="ChkName">Checkbox Name</param>
		/// <param name="ChkIndex">Checkbox Column index</param>
		/// <param name="Key">Key Column Index</param>
		/// <returns></returns>
		public static string GetCheckedList(DataGrid Grid, string ChkName, int ChkIndex, int Key)
		{
			// This joins the key cell text of checked rows with ';', e.g. rows A and C checked
			// give "A;C", and no checked rows give an empty string. Every row must contain the
			// checkbox, or reading Checked throws NullReferenceException. Grid.Items holds only
			// the current page's rows.
			string Result = string.Empty;
			CheckBox OneChk = null;

			foreach( DataGridItem Item in Grid.Items )
			{
				OneChk = (CheckBox) Item.Cells[ChkIndex].FindControl(ChkName);					
				
				if(OneChk.Checked == true )
					Result += string.Format("{0};",Item.Cells[Key].Text );
			}
			if( Result.Length > 0 )
				Result = Result.Substring(0,Result.Length-1 );

			return Result;
		}

		/// <summary>
		/// Get checked list from datagrid object for update or deletion
		/// </summary>
		/// <param name="Grid">DataGrid</param>
		/// <param name="ChkName">Checkbox Name</param>
		/// <param name="ChkIndex">Checkbox Column index</param>
		/// <param name="Key">Key Column Index</param>
		/// <returns></returns>
		public static string RawGetCheckedList(DataGrid Grid, string ChkName, int ChkIndex, int Key)
		{
			// This works like GetCheckedList but wraps each key in single quotes, e.g. "'A';'C'".
			string Result = string.Empty;
			CheckBox OneChk = null;

			foreach( DataGridItem Item in Grid.Items )
			{
				OneChk = (CheckBox) Item.Cells[ChkIndex].FindControl(ChkName);					
				
				if(OneChk.Checked == true )
					Result += string.Format("'{0}';",Item.Cells[Key].Text );
			}
			if( Result.Length > 0 )
				Result = Result.Substring(0,Result.Length-1 );

			return Result;
		}

		/// <summary>
		/// Get checked list from datagrid object for update or deletion
		/// </summary>
		/// <param name="Grid">DataGrid</param>
		/// <param name="ChkName">Checkbox Name</param>
		/// <param name="ChkIndex">Checkbox Column index</param>
		/// <param name="Key">Key Column Index</param>
		/// <param name="Del">Delimeter</param>
		/// <returns></returns>
		public static string GetCheckedList(DataGrid Grid, string ChkName, int ChkIndex, int Key, string Del)
		{
			// Only one trailing character is cut, so Del must be exactly one character for the
			// last delimiter to be removed.
			string Result = string.Empty;
			CheckBox OneChk = null;

			foreach( DataGridItem Item in Grid.Items )
			{
				OneChk = (CheckBox) Item.Cells[ChkIndex].FindControl(ChkName);					
				
				if(OneChk.Checked == true )
					Result += string.Format("{0}{1}",Item.Cells[Key].Text, Del );
			}
			if( Result.Length > 0 )
				Result = Result.Substring(0,Result.Length-1 );

			return Result;
		}

		/// <summary>
		/// Get checked list from datagrid object for update or deletion
		/// </summary>
		/// <param name="Grid">DataGrid</param>
		/// <param name="ChkName">Checkbox Name</param>
		/// <param name="ChkIndex">Checkbox Column index</param>
		/// <param name="Key">Key Column Index</param>
		/// <returns></returns>
		public static Hashtable ExGetCheckedList(DataGrid Grid, string ChkName, int ChkIndex, int Key)
		{
			// Keys are ItemIndex, the row's position on the current page, so they are unique and
			// Add cannot throw. Hashtable order is not row order.
			Hashtable Result = new Hashtable();
			CheckBox OneChk = null;
			foreach( DataGridItem Item in Grid.Items )
			{
				OneChk = (CheckBox) Item.Cells[ChkIndex].FindControl(ChkName);					
				
				if(OneChk.Checked == true )
					Result.Add( Item.ItemIndex, Item.Cells[Key].Text );
			}
			return Result;
		}

		/// <summary>
		/// Get checked list from datagrid object for update or deletion
		/// </summary>
		/// <param name="Grid">DataGrid</param>
		/// <param name="ChkName">Checkbox Name</param>
		/// <param name="ChkIndex">Checkbox Column index</param>
		/// <param name="Keys">Key Column Indexes, separated by ':'</param>
		/// <returns></returns>
		public static ArrayList ExGetCheckedList(DataGrid Grid, string ChkName, int ChkIndex, string Keys)
		{
			// Keys holds cell indexes, e.g. "0:2" gives "A;X;" for a checked row whose cells 0 and
			// 2 read A and X. The trailing ';' is kept. A non-numeric index throws
			// FormatException.
			string[] index = Keys.Split(':');		// (':')分隔符, Keys = col1:col2:col3 
													// index[] 字串陣列, 由原來的Keys傳入
			string keystr;							// temp string
			ArrayList Result = new ArrayList();		// Return Value
			CheckBox OneChk = null;


			foreach( DataGridItem Item in Grid.Items )
			{
				OneChk = (CheckBox)Item.Cells[ChkIndex].FindControl(ChkName);					
				
				if(OneChk.Checked == true )
				{
					keystr = "";
					for (int i=0; i<index.Length; i++) 
					{
						keystr = keystr + Item.Cells[int.Parse(index[i])].Text + ";";
					}
					Result.Add(keystr);
				}
			}
			return Result;
		}

		/// <summary>
		/// 由 DataGrid 中取出建立 Edit 直欄中被選定的 CheckBox 索引值 key
		/// </summary>
		/// <param name="Grid">DataGrid</param>
		/// <param name="ChkName">CheckBox id</param>
		/// <returns></returns>
		public static ArrayList ArryGetCheckedList(DataGrid Grid, string ChkName, int ChkIndex, int key)
		{
			// Each entry keeps a trailing ';', e.g. "A;".
			string Result = "";
			ArrayList Keys = new ArrayList();		// Return Value
			CheckBox OneChk = null;
			foreach( DataGridItem Item in Grid.Items )
			{
				OneChk = (CheckBox) Item.Cells[ChkIndex].FindControl(ChkName);					
				
				if(OneChk.Checked == true )
				{
					Result = string.Format("{0};", Item.Cells[key].Text);
					Keys.Add(Result);
				}
			}
			return Keys;
		}





		/// <summary>
		/// Set Drop Down List selection
		/// </summary>
		/// <param name="list"></param>
		/// <param name="key"></param>
		public static void SetDdlListIndex(DropDownList list, string key )
		{
            // A DropDownList throws when more than one item is selected, so the old selection is
            // cleared before the new one is set. If key is not found, nothing is selected and the
            // list shows its first item.
            list.ClearSelection();

			if( list.Items.FindByValue(key) != null )
			{
                list.Items.FindByValue(key).Selected = true;
			}
		}

        public static void SetListCtrlIndex(ListControl list, string key)
		{
            // On a multi-select ListBox this still leaves at most one item selected.
            list.ClearSelection();

			if( list.Items.FindByValue(key) != null )
			{
                list.Items.FindByValue(key).Selected=true;
			}
		}

		/// <summary>
		/// 動態讀取資料庫, 填塞至 drop down list
		/// </summary>
		/// <param name="DDList"> DropDownList Object</param>
		/// <param name="Sql">Sql Statement</param>
		/// <param name="Text">Text column key field</param>
		/// <param name="Value">value column key field</param>
		public static void FillDropDownList( string dbstring, DropDownList DDList, 
			string Sql, string Text, string Value)
		{
			// DataBind copies the rows into ListItems, so disposing the DataSet afterwards leaves
			// the list filled. The query must return at least one result set, and only the first
			// table is bound.
			using (DataSet MyDataSet = WfmDbHelper.WfmExecuteDataset(dbstring, Sql))
			{
				DDList.DataSource = MyDataSet.Tables[0].DefaultView;
				DDList.DataTextField = Text;
				DDList.DataValueField = Value;
				DDList.DataBind();
			}
		}

		/// <summary>
		/// 動態讀取資料庫, 填塞至 drop down list
		/// </summary>
		/// <param name="DDList"> DropDownList Object</param>
		/// <param name="Sql">Sql Statement</param>
		/// <param name="Text">Text column key field</param>
		/// <param name="Value">value column key field</param>
		public static void FillDropDownList( string dbstring, DropDownList DDList, 
			string Sql, string Text, string Value, bool bHasEmpty)
		{
			using (DataSet MyDataSet=WfmDbHelper.WfmExecuteDataset(dbstring, Sql))
			{
	            DDList.DataSource = MyDataSet.Tables[0].DefaultView;
				DDList.DataTextField = Text;
				DDList.DataValueField = Value;
				DDList.DataBind();
				if (bHasEmpty)
				{
					// The blank item is inserted after DataBind, which replaces the items. Its
					// empty value lets callers tell that nothing was chosen.
					DDList.Items.Insert(0, new ListItem( "----------------", "" ));
				}
			}
		}

		/// <summary>
		/// 塞入大於等於 startvalue 小於 endvalue 的值到 drop down list 中
		/// </summary>
		/// <param name="list">drop down list control</param>
		/// <param name="startval">start value</param>
		/// <param name="endval">end value</param>
		public static void FillIntValues(DropDownList list, int startval, int endval)
		{
			FillIntValues(list, startval, endval, true);
		}

		/// <summary>
		/// 塞入大於等於 startvalue 小於 endvalue 的值到 drop down list 中
		/// </summary>
		/// <param name="list">drop down list control</param>
		/// <param name="startval">start value</param>
		/// <param name="endval">end value</param>
		public static void FillIntValues(DropDownList list, int startval, int endval, bool istime)
		{
			// endval is exclusive, and values below 10 get a leading zero when istime is true: (0,
			// 24) gives "00" to "23", and with istime false "0" to "23". A startval of endval or
			// more leaves the list empty.
			string sTmp = "";
			ListItem tmpitem = null;

			list.Items.Clear();

			for (int i=startval; i<endval; i++)
			{
				if (i<10 && istime != false)
                    sTmp = string.Format("0{0}",i.ToString());
				else
					sTmp = i.ToString();

				tmpitem = new ListItem(sTmp, sTmp);
				list.Items.Add(tmpitem);
			}
		}

		/// <summary>
		/// 初始化專用 - 服務批次等級
		/// </summary>
		/// <param name="list">塞入 DropDownList Box</param>
		public static void FillSvcLevelValues(DropDownList list)
		{
			// The list is cleared first, so repeated calls do not append twice.
			list.Items.Clear();

			int colval=0;
			ListItem tmpitem = null;

			for (int i=2; i<13; i++)
			{
				colval = i*5;
				tmpitem = new ListItem(colval.ToString(), colval.ToString());
				list.Items.Add(tmpitem);
			}

			for (int i=6; i<13; i++)
			{
				colval = i*10;
				tmpitem = new ListItem(colval.ToString(), colval.ToString());
				list.Items.Add(tmpitem);
			}

			// colval is raised before each add, so this loop adds 180, 210, 240, 270, 300 and 330.
			colval = 150;
			for (int i=0; i<6; i++)
			{
				colval = colval + 30;
				tmpitem = new ListItem(colval.ToString(), colval.ToString());
				list.Items.Add(tmpitem);
			}

		}

        /// <summary>
        /// 再判斷後, 由 SessionState 中 get Application 中暫存的 user info
        /// 讀取其中的預設日期設定
        /// </summary>
        /// <returns>預設日期</returns>
        public static string ExGetPreDate()
        {
            // This requires session state and an Application entry "LoginUsers_Info" holding a
            // LoginUserPool. If that entry is missing or of another type, the as-cast yields null
            // and the GetUser call throws NullReferenceException.
            HttpContext ctx = HttpContext.Current;

            //Get Login User User Pool session

            string tSessionKey = (string)ctx.Session["LoginedUserKey"];

            LoginUserPool usrlist;
            usrlist = ctx.Application["LoginUsers_Info"] as LoginUserPool;

            UserInfoData userinfo = usrlist.GetUser(tSessionKey);

            return userinfo.PreDate;
        }

        /// <summary>
        /// 再判斷後, 由 SessionState 中 get Application 中暫存的 user info
        /// 寫入其中的預設日期設定
        /// </summary>
        /// <param name="sPreDate">要寫入的預設日期</param>
        public static void ExSetPreDate(string sPreDate)
        {
            // This has the same preconditions as ExGetPreDate. The value is written onto the
            // object GetUser returns.
            HttpContext ctx = HttpContext.Current;

            string tSessionKey = (string)ctx.Session["LoginedUserKey"];

            LoginUserPool usrlist;
            usrlist = ctx.Application["LoginUsers_Info"] as LoginUserPool ;

            UserInfoData userinfo = usrlist.GetUser(tSessionKey);

            userinfo.PreDate = sPreDate;
        }


        /// <summary>
        /// Get columns from datagrid object for update or deletion
        /// </summary>
        /// <param name="Grid">DataGrid</param>
        /// <param name="ColIndex">Label Column index</param>
        /// <param name="Del">Delimeter</param>
        /// <returns></returns>
        public static string GetColumns(DataGrid Grid, int ColIndex, string Del)
        {
            // The first control in each ColIndex cell must be a Label, or the cast throws
            // InvalidCastException. Labels with empty text are skipped, and as in GetCheckedList
            // only one trailing character of Del is cut.
            string Result = string.Empty;
            Label OneChk = null;

            foreach (DataGridItem Item in Grid.Items)
            {
                OneChk = (Label)Item.Cells[ColIndex].Controls[0];

                if (OneChk.Text != "")
                    Result += string.Format("{0}{1}", OneChk.Text, Del);
            }
            if (Result.Length > 0)
                Result = Result.Substring(0, Result.Length - 1);

            return Result;
        }

		/// <summary>
		/// Use the function to show NO Record Available in the data grid
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		public static void GridNoRow(object sender, DataGridItemEventArgs e, string msg)
		{
			// This is meant for a grid's item event, and only the header item is changed.
			string Empty = string.Format("******** {0} ********",msg);
			
			if (e.Item .ItemType == ListItemType.Header)
			{
				int YY=e.Item .Cells .Count;
				// The loop runs YY - 1 times and always removes cell 0, so only the last header
				// cell remains; e.g. 5 cells give 4 removals.
				for (int i=1; i<YY; i++)
				{
					e.Item .Cells.RemoveAt(0);
				}
				((DataGrid)sender).ShowFooter = false;
				TableCell tc = e.Item.Cells[0];
				if (((DataGrid)sender).Items.Count == 0)
				{
					tc.Text = Empty;
					((DataGrid)sender).ShowFooter = true;
				}
				// The remaining cell spans the original column count, YY.
				tc.ColumnSpan = YY;
				tc.Height = 30;
				tc.HorizontalAlign = HorizontalAlign.Center;
			}
		}

		/// <summary>
		/// 寫入 smc log 檔
		/// </summary>
		/// <param name="message"></param>
		public static void WriteToFile(string message)
		{
			// This writes to Log under the application root, one file per server-local date, named
			// Supervisor_yyyyMMdd.log.
			HttpContext myCtx = HttpContext.Current;

            string dirname = string.Format("{0}/Log",myCtx.Request .ApplicationPath);
			string logdir = myCtx.Server .MapPath(dirname);

            string filedt = string.Format("{0:yyyyMMdd}", DateTime.Today);
			string filename = string.Format("{0}\\Supervisor_{1}.log",logdir, filedt); 

			// FileMode.Append creates the file when missing but not the Log folder, which must
			// already exist. Append is allowed only with FileAccess.Write.
			using (FileStream fs = new FileStream(filename, FileMode.Append, FileAccess.Write, FileShare.ReadWrite))
			// Encoding.Default is the server's ANSI code page.
			using (StreamWriter m_streamWriter = new StreamWriter(fs, Encoding.Default))
			{
				// The timestamp uses the current culture's default date and time format.
				m_streamWriter.WriteLine(DateTime.Now.ToString()+" : "+message);
				m_streamWriter.Flush();
				m_streamWriter.Close();
			}
		}        
        
        #region data grid control/sql search

        /// <summary>
		/// Build a blank data view and set the datagrid datasource for the blank result
		/// </summary>
		/// <param name="grid">指定之 DataGrid Object</param>
		/// <param name="colcnt">欄位數</param>
		public static void BuildBlankResult(DataGrid grid, int colcnt)
		{
			// This binds a table with colcnt columns and no rows, so the grid renders without data
			// rows. The names DumyCol_0, DumyCol_1 and so on keep each column name unique.
			DataTable BlankTable = new DataTable();
            string columnname = "";
			for (int i=0; i<colcnt; i++)
			{
                columnname=string.Format("DumyCol_{0}",i.ToString ());
				BlankTable.Columns.Add(new DataColumn(columnname));
			}

			DataView BlankView =new DataView(BlankTable);
			grid.DataSource = BlankView;
			grid.DataBind();
		}

		/// <summary>
		/// Build a blank data view and set the datagrid datasource for the blank result
		/// </summary>
		/// <param name="grid">指定之 DataGrid Object</param>
		/// <param name="colcnt">欄位數</param>
		/// <param name="cap">欄位之名稱開頭</param>
		public static void BuildBlankResult(DataGrid grid, int colcnt, string cap)
		{
			DataTable BlankTable = new DataTable();
			string columnname="";
			for (int i=0; i<colcnt; i++)
			{
				// Names read "cap 0", "cap 1" and so on, and the index keeps them unique whatever
				// cap is.
				columnname=string.Format("{0} {1}",cap,i.ToString ());
				BlankTable.Columns.Add(new DataColumn(columnname));
			}

			DataView BlankView =new DataView(BlankTable);
			grid.DataSource = BlankView;
			grid.DataBind();
		}

		/// <summary>
		/// Build a blank data view and set the repeater datasource for the blank result
		/// </summary>
		/// <param name="rpt">指定之 Repeater Object</param>
		/// <param name="colcnt">欄位數</param>
		public static void BuildBlankResult(Repeater rpt, int colcnt)
		{
			DataTable BlankTable = new DataTable();
			string columnname="";
			for (int i=0; i<colcnt; i++)
			{
				columnname = string.Format("DumyCol_{0}",i.ToString ());
				BlankTable.Columns.Add(new DataColumn(columnname));
			}

			DataView BlankView =new DataView(BlankTable);
			rpt.DataSource = BlankView;
			rpt.DataBind();
		}

		#endregion

        /// <summary>
        /// 使用前置碼加上timestamp來產生代碼，以做為系統tran_id使用
        /// </summary>
        /// <returns>產生的系統tran_id</returns>
        public static string MakeGUID(string pf)
        {
            // "y" gives the year without century or padding and "f" gives tenths of a second, so
            // the suffix is 12 or 13 characters. A second call in this process with the same pf
            // within one tenth of a second waits for the next tenth, so values stay distinct.
            lock (guidLock)
            {
                string key = pf ?? "";
                string stamp = DateTime.Now.ToString("yMMddHHmmssf");
                while (stamp == (string)lastGuidStamps[key])
                {
                    System.Threading.Thread.Sleep(1);
                    stamp = DateTime.Now.ToString("yMMddHHmmssf");
                }
                lastGuidStamps[key] = stamp;
                return string.Format("{0}{1}",pf,stamp );
            }
        }

        private static readonly object guidLock = new object();
        private static readonly Hashtable lastGuidStamps = new Hashtable();
    }
}
