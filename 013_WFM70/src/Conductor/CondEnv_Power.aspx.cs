/*
 * Renders the function permissions of one supervisor level as checkboxes grouped by menu.
 * Show_Power reads ConMenu.xml from the page's folder and, for each menu node, writes a box with
 * its localized caption and the checkbox list built by BuildChkBox. Each checkbox's checked state
 * comes from that item's semicolon-separated level flags. The level comes from ddl_AdmLevel, which
 * is preset to the current AdminLevel on first load and rendered again when the selection changes,
 * and the license's IVR type decides whether server and IVR items appear.
 */
using System;
using System.Data.SqlClient;
using System.Xml;
using System.Web;
using System.Web.UI;
using System.Text;
using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// 슈퍼바이저 레벨별 사용권한 설정
	/// </summary>
	public class CondEnv_Power : WFM70.Conductor.ConBasePage
	{
		protected System.Web.UI.WebControls.DropDownList ddl_AdmLevel;
		protected System.Web.UI.HtmlControls.HtmlGenericControl wndtitle;
		protected System.Web.UI.WebControls.PlaceHolder ph_result;
		protected System.Web.UI.WebControls.Literal ltl_slvl;

		StringManager m_sManager;
		
		private void Page_Load(object sender, System.EventArgs e)
		{
			m_sManager = this.StrManager;

			// 최초 1회만
			if(!this.Page.IsPostBack)
			{
				// The dropdown is positioned before Show_Power reads SelectedValue, so the first
				// view shows the current AdminLevel.
				WfmLib.SetDdlListIndex(ddl_AdmLevel, this.AdminLevel);
				TranslateCaptioin();

				this.Show_Power(WfmLib.sTi(this.ddl_AdmLevel.SelectedValue, 1));
			}
		}


		#region 웹 양식 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET 웹 양식 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다.
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{    
			this.ddl_AdmLevel.SelectedIndexChanged += new System.EventHandler(this.ddl_AdmLevel_SelectedIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private string GetIvrType()
		{
			string strConnectString	= ConnectString;
			string sQuery						= string.Empty;

			// Only the first row is read. With no rows, or a null IVR_TYPE, the type stays 0.
			sQuery						= "SELECT ISNULL(IVR_TYPE, '0') IVRTYPE FROM SMC_LICENSE_INFO ";
			string ivrType = "0";

			using(SqlDataReader dr = WfmDbHelper.WfmExecuteReader(strConnectString, sQuery))
			{
				if (dr.Read())
				{
					ivrType = dr["IVRTYPE"].ToString();
				}
			}

			return ivrType;
		}

		/// <summary>
		/// 메뉴 설정 XML 파일 로드
		/// </summary>
		private XmlDocument loadXml(string xmlFile)
		{
			XmlDocument doc = new XmlDocument();
			XmlTextReader reader = null;
			try
			{
				reader = new XmlTextReader(xmlFile);
				// A null resolver keeps the reader from fetching external resources, such as DTDs,
				// that the file refers to.
				reader.XmlResolver = null;
				reader.WhitespaceHandling = WhitespaceHandling.None;
				// Advances the reader to its first node before Load reads the rest of the
				// document.
				reader.Read();
				doc.Load(reader);
				return doc;
			}
			finally
			{
				if (reader != null)
				{
					reader.Close();
				}
			}
		}

		/// <summary>
		/// 슈퍼바이저단위 기능권한 설정
		/// </summary>
		private void Show_Power(int pMode)
		{	
			string caption = "";

			string ivrType = GetIvrType();
			
			string FileName = Server.MapPath("ConMenu.xml");
			XmlDocument doc = loadXml(FileName);

			StringBuilder sb = new StringBuilder();
			
			XmlNodeList nodeList = doc.SelectNodes("//menu");
			foreach (XmlNode nd in nodeList) 
			{
				caption = nd.Attributes["caption"].Value;
				
				sb.Append("<div class=\"menubox\">");
				sb.Append("<h4>"+m_sManager.GetStringRes(caption)+"</h4>");

				sb.Append(BuildChkBox(nd, pMode, ivrType));
				
				sb.Append("</div>");
			}

			//컨텐츠 출력
			{
				LiteralControl ltl	= new LiteralControl(sb.ToString());
				this.ph_result.Controls.Add(ltl);
			}

		}

		/// <summary>
		/// 관리자 Level별 기능 권한 parsing
		/// </summary>
		/// <param name="node">메뉴 설정용 XML노드 </param>
		/// <param name="lvl">admin level /param>
		/// <returns></returns>
		private string BuildChkBox(XmlNode node, int lvl, string IvrType)
		{
			XmlNodeList nodeList = node.SelectNodes("item");

			string subNode = "";
			string subAction = "";
			string caption = "";
			foreach (XmlNode subNd in nodeList) 
			{
				string menuid = subNd.Attributes["id"].Value;
				// IvrType이 '2'(서버IVR)가 아닌 경우 서버 및 IVR 메뉴를 표시하지 않음
				if (IvrType != "2"
					&& (menuid.Equals("server")
						|| menuid.Equals("ivr")
						|| menuid.Equals("ivr_routing")
						|| menuid.Equals("callback") ))
				{
					continue;
				}
				string actFlag = subNd.Attributes["level"].Value;
				string[] actFlagSplit = actFlag.Split (';');

				caption = subNd.SelectSingleNode("./caption").InnerText;

				// lvl is 1-based. With level="1;0;1" and lvl 2, field 1 is 0, so the box is
				// unchecked. lvl must lie between 1 and the number of fields, or the indexing
				// throws.
				subAction = (actFlagSplit[lvl-1].Equals("1")) ? " checked=\"checked\"" : "" ;

				subNode += string.Format("<li><input id=\"{0}\" type=\"checkbox\"{1} onclick=\"goAct(this);\" />{2}</li>", subNd.Attributes["id"].Value, subAction, m_sManager.GetStringRes(caption));
			}
			// A menu with no visible items returns an empty string, which leaves its box with only
			// the heading.
			if (subNode.Length > 0)
			{
				subNode = string.Format("<ul>{0}</ul>", subNode);
			}

			return subNode;
		}

		private void ddl_AdmLevel_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// On a postback Page_Load does not render, so this call alone fills ph_result for the
			// newly chosen level.
			string sel_lvl = this.ddl_AdmLevel.SelectedValue;
			this.Show_Power(WfmLib.sTi(sel_lvl, 1));
		}

		private void TranslateCaptioin()
		{
			// 사용설정
			ltl_slvl.Text	= m_sManager.GetStringRes("Supervisor_Level");	
		}


	}
}
