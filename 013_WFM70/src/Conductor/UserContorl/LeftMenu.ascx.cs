/*
 * Renders the left navigation menu as raw HTML from an XML menu file. On first load it takes the
 * parsed document from the ASP.NET cache or loads it from disk, then writes one heading and list
 * per menu node, keeping only the items the user's level allows. The host must set UserLevel,
 * MenuFileName, ActiveMenu and IvrType before Load, since they are write-only and read only while
 * the menu is built. ActiveMenu marks the matching item as current, and IvrType "2" unlocks the
 * server, IVR, IVR routing and callback items.
 */
namespace WFM70.Conductor.UserContorl {
	using System;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Xml;
	using System.Web.Caching;
	using WFM70.Lib;

	using System.Text; 

	/// <summary>
	///		Summary description for LeftMenu.
	/// </summary>
	public class LeftMenu : System.Web.UI.UserControl {
		protected System.Web.UI.WebControls.PlaceHolder phMenu;

		/// <summary>
		/// Passed to CommLib.StrToInt with 4 as its fallback argument when the menu is built.
		/// </summary>
		private string m_sUserLevel = "4";
		private string m_sMenuFileName = "ConMenu.xml";
        private string m_sActiveMenu = "";
		private string m_sIvrType = "";

		public string UserLevel {
			set {
                m_sUserLevel = value;
            }
		}

		public string MenuFileName {
			set {
                m_sMenuFileName = value;
            }
		}

        public string ActiveMenu {
			set {
                m_sActiveMenu = value;
            }
		}

		public string IvrType {
			set {
                m_sIvrType = value;
            }
		}

		private void Page_Load(object sender, System.EventArgs e) {
			if (!Page.IsPostBack) BuildLeftMenu();
		}

		#region Web Form 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e) {
			//
			// CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		///		디자이너 지원에 필요한 메서드입니다.
		///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent() {    
			this.Load += new System.EventHandler(this.Page_Load);
			                 
		}
		#endregion

		//MENU.XML 을 로딩한다
		private XmlDocument LoadMenuFromCache() {
			// The file name doubles as the cache key, so each menu file is cached once per
			// application and shared across users.
			string sCacheKey = m_sMenuFileName;
            XmlTextReader rd = null;

            XmlDocument xdoc = null;

            try {
			    if (Cache[sCacheKey] == null) {
				    string sFilePath = Server.MapPath("./" + sCacheKey);
				    rd = new XmlTextReader(sFilePath);
				    rd.WhitespaceHandling = WhitespaceHandling.None ;
				
				    xdoc = new XmlDocument();
				    xdoc.Load(rd);
				    // The entry is dropped when the file changes or one hour after insertion,
				    // whichever comes first, and the next request reloads it.
				    CacheDependency fileDependency = new CacheDependency(sFilePath);
				    				
				    Cache.Insert(sCacheKey, xdoc, fileDependency, DateTime.Now.AddHours(1), System.Web.Caching.Cache.NoSlidingExpiration,
					    CacheItemPriority.Normal, new CacheItemRemovedCallback(RefreshDataSet)) ;
			    } else {
				    xdoc = Cache[sCacheKey] as XmlDocument;
			    }
            } finally {
                // The reader is closed whether the load succeeds or throws; an XML error still
                // reaches the caller.
                if (rd != null)
                    rd.Close();
            }
		
			return xdoc;

		}

		private void RefreshDataSet(string key, object value, CacheItemRemovedReason reason) { 
		} 


		/// <summary>
		/// 레프트메뉴
		/// </summary>
		private void BuildLeftMenu() {
			XmlDocument xml = this.LoadMenuFromCache();

			if (xml == null) return;

			int iAdmLvl = CommLib.StrToInt(m_sUserLevel, 4);

			StringBuilder sbHtml = new StringBuilder();
			sbHtml.Append("<div id=\"dvLeftMenu\">");

			string sLevel = "";
			string sLink = "";
			string sMenu = "";
			string sCurItem = "";
			string[] items;

			StringManager sm = new StringManager();

			XmlNodeList nodes = xml.SelectNodes("//menu");

			foreach (XmlNode node in nodes) {
				// Menu headings and item captions are resource keys resolved through
				// StringManager, not display text.
				sLink = sm.GetStringRes(node.Attributes["caption"].Value);
				sbHtml.Append(string.Format("<h4>{0}</h4>", sLink));
				sbHtml.Append("<ul>");
				XmlNodeList subNodes = node.SelectNodes("item");
				sLevel = "";

				foreach (XmlNode subNode in subNodes) {
					sLink = subNode.SelectSingleNode("caption").InnerText;
					sLevel = subNode.Attributes["level"].Value;
					items = sLevel.Split(Convert.ToChar(";"));

					// An item's level attribute is a semicolon list of flags indexed by admin
					// level: level 3 with "1;1;0;1" reads the third flag "0" and hides the item.
					// Levels beyond the list use the last flag, and level 0 uses the first.
					int iLvl = iAdmLvl;
					if (iLvl > items.Length) iLvl = items.Length;
					if (iLvl == 0) {
						iLvl = 1;
					}

					if (items[iLvl - 1] == "1") {
						sMenu = subNode.Attributes["id"].Value;

						// Items with id "blending" never appear, whatever the level.
						if (!sMenu.Equals("blending")) {
							if (m_sIvrType == "2" || 
								!(sMenu.Equals("server") || sMenu.Equals("ivr") || sMenu.Equals("ivr_routing") || sMenu.Equals("callback"))) {
								// The matching item gets the extra class, giving class "popups
								// current".
								sCurItem = sMenu.Equals(m_sActiveMenu) ? " current" : "";
								sbHtml.Append(string.Format(@"<li><a href=""{0}"" target=""contents"" class=""popups{2}"">{1}</a></li>", 
									subNode.SelectSingleNode("url").InnerText, sm.GetStringRes(sLink), sCurItem));
							}
						}
					}
				}

				// sLevel is reset per menu, so only a menu with no items shows "none"; a menu
				// whose items are all hidden still renders an empty list.
				if (sLevel == "")
					sbHtml.Append("<li>none</li>");

				sbHtml.Append("</ul>");
			}
			
            sbHtml.Append("</div>");
			LiteralControl cBody = new LiteralControl(sbHtml.ToString());
			phMenu.Controls.Add(cBody);
		}
	}
}
