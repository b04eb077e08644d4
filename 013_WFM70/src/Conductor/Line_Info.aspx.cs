/*
 * Renders the port-type tree and fills the route-type, IVR server and port-type dropdowns for a
 * line setup page, all on the first request only. Page_Load first reads the license IVR type into
 * the hidden field hd_ivrtp, then builds the tree. The tree only includes the RAD/IVR group when
 * that field is not "0", so this order must be kept. The route-type lists use the codes D, A and
 * I, which TransRoutingType turns back into captions. Save and delete run in client script rather
 * than posting back.
 */
namespace WFM70.Conductor
{
    using System;
    using System.Collections;
    using System.Text;
    using System.Web;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Web.UI.HtmlControls;
    using WFM70.Lib;
    using System.Data.SqlClient;

    /// <summary>
    ///		Line_Info에 대한 요약 설명입니다.
    /// </summary>
    public class Line_Info : ConBasePage
    {
        protected System.Web.UI.WebControls.Button Btn_Delete;
        protected System.Web.UI.WebControls.Literal Literal_Msg;

        protected System.Web.UI.HtmlControls.HtmlGenericControl pnIndicator;
        protected System.Web.UI.WebControls.PlaceHolder phList;
        protected System.Web.UI.WebControls.DropDownList ddl_sysip;
        protected System.Web.UI.WebControls.DropDownList ddl_use;

        protected System.Web.UI.WebControls.DropDownList ddl_ptp;
        protected System.Web.UI.WebControls.TextBox Edt_SDevice;
        protected System.Web.UI.WebControls.TextBox tb_snum;
        protected System.Web.UI.WebControls.TextBox tb_enum;
        protected System.Web.UI.WebControls.TextBox Edt_Group;
        protected System.Web.UI.WebControls.Button Btn_Save;
        protected System.Web.UI.WebControls.DropDownList Ddl_TrunRType;
        protected System.Web.UI.WebControls.DropDownList ddl_node;
        protected System.Web.UI.WebControls.DropDownList Ddl_TrunRType2;

        private StringManager m_sManager = null;

        protected System.Web.UI.WebControls.Literal ltl_usechk;
        protected System.Web.UI.WebControls.Literal ltl_type;
        protected System.Web.UI.WebControls.Literal ltl_portno;
        protected System.Web.UI.WebControls.Literal ltl_sysname;
        protected System.Web.UI.HtmlControls.HtmlInputCheckBox multichk;
        protected System.Web.UI.WebControls.DropDownList Ddl_TrunRType3;
        protected System.Web.UI.HtmlControls.HtmlInputHidden hd_ivrtp;
        protected System.Web.UI.HtmlControls.HtmlGenericControl sp_OptTitle;
    
        private void Page_Load(object sender, System.EventArgs e)
        {
            // Cleared on every request, including postbacks, so a message shows only on the
            // request that set it.
            this.Literal_Msg.Text = "";
            this.m_sManager = base.StrManager;

            if (!IsPostBack)
            {
                // Must run before ShowPortList, which reads the hd_ivrtp value set here.
                InitRouteTypes();
                ShowPortList();
                InitIVRSysList();
                TranslateCaptioin();
                this.ddl_node.Enabled = false;

                // Returning false from the onclick handler cancels the browser's form submit, so
                // these buttons never raise a server click; cSave and cRemove do the work.
                Btn_Save.Attributes.Add("onclick", "cSave(); return false;");
                Btn_Delete.Attributes.Add("onclick", "cRemove(); return false;");
            }
        }

        #region 웹 폼 디자이너에서 생성한 코드
        protected override void OnInit(EventArgs e)
        {
            //
            // CODEGEN: 이 호출은 ASP.NET 웹 폼 디자이너에 필요합니다.
            //
            InitializeComponent();
            base.OnInit(e);
        }
        
        /// <summary>
        ///		디자이너 지원에 필요한 메서드입니다.
        ///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
        /// </summary>
        private void InitializeComponent()
        {    
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion

        private void TranslateCaptioin()
        {
            this.Btn_Delete.Text = m_sManager.GetStringRes("Btn_Delete");
            this.Btn_Save.Text = m_sManager.GetStringRes("Btn_Save");

            // These three captions are fixed English text rather than string resources.
            this.ltl_usechk.Text = "Available";
            this.ltl_sysname.Text = "Server";
            this.ltl_portno.Text = "Port #s (2nd box blank for single port)";
        }


        private void ShowPortList()
        {
            // SortedList orders entries by key. Tree nodes and dropdown items therefore appear
            // sorted by caption (ACD Gateway, ACD Queue, Agent Stations, Central Office Trunks,
            // RAD/IVR), not in the order they are added.
            SortedList groups=new SortedList();
            groups.Add("ACD Queue", "ACD");
			groups.Add("ACD Gateway", "GWP");
			groups.Add("Agent Stations", "AGT");
			groups.Add("Central Office Trunks", "TRK");

			// Any IVR type other than "0" adds the RAD/IVR group, so hd_ivrtp must already hold
			// the license value here.
			if(this.hd_ivrtp.Value!="0")
			{
				groups.Add("RAD/IVR", "IVR");
			}

			// {0} is the port-type code, used as the div id suffix, the checkbox value and the ptp
			// query value; {1} is the caption shown as the link text.
			string nodeFormat = "<li class=\"leaf\"><div id=\"hd_{0}\" class=\"portHeader\"><input type=\"checkbox\" value=\"{0}\" onclick=\"cHdChk(this);\" /><a class=\"nodeCap lbDivision\" href=\"?ptp={0}\">{1}</a></div><div class=\"NodeData\"></div></li>";
            int count=0;
            StringBuilder sb=new StringBuilder();
			sb.Append("<ul id=\"dhtmlTree\">");
            

            ListItem li=null;
            string retVal="";

            foreach (string key in groups.Keys) 
            {
                retVal=(string)groups[key];
				sb.Append(String.Format(nodeFormat,retVal,key));

                // The dropdown gets the same caption/code pairs as the tree, in the same sorted
                // order.
                li=new ListItem(key, retVal); 
                ddl_ptp.Items.Add(li);
                count++;
			}
            
            if(count==0)
			{
				sb.Append("<li>No data found</li>");
			}

			sb.Append("</ul>");

			LiteralControl lc=new LiteralControl(sb.ToString());
			this.phList.Controls.Add(lc);
		}


		protected string TransRoutingType(string type)
		{
            string retVal=type;
            
			int len = retVal.Length;
			string[] types = new String[len];
				
			for(int i=0; i<len; i++)
			{
				switch(retVal[i])
				{
					case 'D': types[i] = "DDI"; break;
					case 'A': types[i] = "CLI"; break;
					case 'I': types[i] = "IVR"; break;
				}
			}
				
			return String.Join(" -> ", types);
		}


		/// <summary>
		/// RAD/IVR 목록을 읽어와서 목록 상자에 채운다.
		/// </summary>
		private void InitIVRSysList()
		{
			string strCn = this.ConnectString;
			string centerID = this.CurCenter;
			string sql = @"
SELECT CODE_DESC, REMARK1 FROM SMC_DEVICE_INFO 
WHERE CENTER_ID = '{0}' AND MAJOR_CD = 'IVR' AND  MINOR_CD <> '***' ";

			// Doubles single quotes so the center id stays inside the SQL string literal; a null
			// center becomes an empty string.
			sql = String.Format(sql, (centerID ?? "").Replace("'", "''"));

			ListItem lt=null;
			// Each IVR device row becomes one item, with CODE_DESC as the text and REMARK1 as the
			// value. The query leaves out rows whose MINOR_CD is '***'.
			using(SqlDataReader dr=WfmDbHelper.WfmExecuteReader(strCn, sql))
			{
				while(dr.Read()) 
				{    
                    lt=new ListItem();
					lt.Text=dr["CODE_DESC"].ToString();
					lt.Value=dr["REMARK1"].ToString();
					this.ddl_sysip.Items.Add(lt);
				}
			}
		}

		/// <summary>
		/// Maps a port-type code back to the caption used in ShowPortList; an unrecognised code is
		/// returned unchanged.
		/// </summary>
		private string ChangeIdToDesc(string PortType)
		{
			string retVal=PortType;

			switch(PortType)
			{
				case "ACD": retVal = "ACD Queue"; break;
				case "GWP": retVal = "ACD Gateway"; break;
				case "AGT": retVal = "Agent Stations"; break;
				case "TRK": retVal = "Central Office Trunks"; break;
				case "IVR": retVal = "RAD/IVR"; break;
			}

			return retVal;
		}


		private void InitRouteTypes()
		{
			string sql = "SELECT ISNULL(IVR_TYPE, '0') IVRTYPE FROM SMC_LICENSE_INFO ";

			string ivrType = "0";

			// Only the first row is read; with no rows the type stays "0".
			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(this.ConnectString, sql))
			{
				if(dr.Read())
				{
					ivrType = dr["IVRTYPE"].ToString();
				}
			}

			// Kept in a hidden field so ShowPortList can read it later in the same request and
			// client script can read it too.
			this.hd_ivrtp.Value = ivrType;
			SetRouteTypes(ivrType);
		}


		/// <summary>
		/// Rebuilds all three route-type dropdowns with the same items: "-", then IVR ("I") only
		/// when the type is "2", then DID ("D") and CLI ("A").
		/// </summary>
		private void SetRouteTypes(string IvrType)
		{

			DropDownList[] cbos = {Ddl_TrunRType, Ddl_TrunRType2, Ddl_TrunRType3};
			ListItem li = null;

			foreach (DropDownList ddl in cbos)
			{
				// Clearing first keeps a repeated call from duplicating items.
				ddl.Items.Clear();
				li = new ListItem("-", "-");
				ddl.Items.Add(li);
                
				if(IvrType=="2")
				{
					li = new ListItem("IVR", "I");
					ddl.Items.Add(li);
				}

				li = new ListItem("DID", "D");
				ddl.Items.Add(li);

				li = new ListItem("CLI", "A");
				ddl.Items.Add(li);
			}

			// The third route step is shown only when the IVR type is "2", the same case that adds
			// the IVR option.
			this.Ddl_TrunRType3.Visible = (IvrType=="2");
		}
    }
}
