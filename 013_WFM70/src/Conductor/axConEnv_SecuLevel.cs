/*
 * Sets one security-level flag in SMC_AGENT_SECULEVEL from the "lvl" and "cmd" request values,
 * then writes a small JSON result.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
	public class axConEnv_SecuLevel : ConBasePage
	{
		private void Page_Load(object sender, System.EventArgs e)
		{
			string rHTML			= SetAgetSeculevel();

			Response.Clear();
			Response.Write( rHTML );
			Response.End();
		}

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		///		Designer support - do not modify
		///		the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		/// <summary>
		/// "lvl" holds a function code and a level number joined by an underscore. For example,
		/// "F01_3" updates column LEVEL_003 for FUNC_CODE F01. The level digits go unquoted into
		/// the column name, so any non-digit is rejected with WRONG_PARAM. The result is "Y" when
		/// "cmd" is E, "N" otherwise, and "Error" on a failure.
		/// </summary>
		private string SetAgetSeculevel()
		{
			string strConn		= ConnectString;
			string strLvl		= Request["lvl"]!=null ?Request["lvl"]:"";
			string strCmd		= Request["cmd"]!=null ?Request["cmd"]:"";
			
			string[] arrTmp		= strLvl.Split('_');
			if(arrTmp.Length < 2) {
				return "{\"result\":\"WRONG_PARAM\"}";
			}
			foreach(char ch in arrTmp[1]) {
				if(!char.IsDigit(ch)) {
					return "{\"result\":\"WRONG_PARAM\"}";
				}
			}

			string strSql		= "UPDATE SMC_AGENT_SECULEVEL SET LEVEL_00{0} = '{1}' WHERE FUNC_CODE = '{2}' ";
			strSql				= string.Format(strSql, arrTmp[1], strCmd.Replace("'", "''"), arrTmp[0].Replace("'", "''"));
			string rHTML		= "{\"result\":";

			try {
				WfmDbHelper.WfmExecuteNonQuery(strConn, strSql);

				strCmd			= strCmd=="E"? "Y":"N";
				rHTML			+= "\"" + strCmd + "\"";

			} catch( Exception ) {
				rHTML			+= "\"Error\"";
			}

			//STREAM WRITE : '{"result":"Y"}'
			return rHTML + "}";
		}
	}
}
