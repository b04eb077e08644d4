/*
 * Edits XML settings files in place and writes "OK" or an error text as the whole response. The
 * mode parameter picks the target: CO, CM and AN change one slot of a menu item's
 * semicolon-separated level list in that role's menu file, while RP sets the visible attribute of
 * a field node in a report file under the Analyst folder. Any other mode writes an empty response.
 */
using System;
using System.IO;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Xml;

namespace WFM70.Lib
{
  public class SaveXmlFile : System.Web.UI.Page
  {
    #region WebFormDesigner generated code

    override protected void OnInit(EventArgs e)
    {
      InitializeComponent();

      base.OnInit(e);
    }

    private void InitializeComponent()
    {
      this.Load += new System.EventHandler(this.Page_Load);
    }
    #endregion
    #region Event Handler
    private void Page_Load(object sender, System.EventArgs e)
    {
      string status = "";
      string mode = Request["mode"];

      switch (mode)
      {
        case "CO":
        case "CM":
        case "AN":
          status = SaveMenuXml(mode, Request["fpath"], Request["xpath"], Request["value"]);
          break;
        case "RP":
          status = SaveReportXml(Request["fpath"], Request["xpath"], Request["value"]);
          break;
      }
      Response.Write(status);
    }

    #endregion

    private string SaveMenuXml(string mode, string level, string id, string val)
    {
      string filePath = "";
      string message = "OK";

      switch (mode)
      {
        case "CO":
          filePath = "../Conductor/ConMenu.xml";
          break;
        case "CM":
          filePath = "../CManager/CMaMenu.xml";
          break;
        case "AN":
          filePath = "../Analyst/AnaMenu.xml";
          break;
      }

      // fpath carries the level number here, and xpath carries the item id; a value that
      // WfmLib.sTi turns into less than 1, with 0 as its fallback, is rejected before any file is
      // opened.
      int permit = WfmLib.sTi(level, 0);
      if (permit < 1) return "Level is out of bounds [1~4]";

      string serverPath = Server.MapPath(filePath);
      string xpath = string.Format("/left_menu/menu/item[@id='{0}']", id);
      try
      {
        XmlDocument doc = new XmlDocument();
        doc.XmlResolver = null;
        doc.Load(serverPath);

        XmlNode node = doc.SelectSingleNode(xpath);
        // Levels are 1-based: with level="1;0;1;0" and permit 3, the third entry is replaced by
        // val and the list is joined back with semicolons. A missing item or attribute throws and
        // comes back through the catch as an error text.
        string[] permits = node.Attributes["level"].Value.Split(new char[] { ';' });
        if (permit > permits.Length) return "Menu file has invalid level format!";
        permits[permit - 1] = val;
        node.Attributes["level"].Value = string.Join(";", permits);

        doc.Save(serverPath);
      }
      catch (Exception ex)
      {
        message = string.Format("Error: {0}", ex.Message);
      }
      return message;
    }

    private string SaveReportXml(string file, string path, string val)
    {
      string message = "OK";
      string filePath = string.Format("../Analyst/{0}", file);
      // GetFullPath resolves any ".." segments in file, so the check below compares the final
      // location against the Analyst folder.
      string serverPath = Path.GetFullPath(Server.MapPath(filePath));
      if (!IsInsideFolder(serverPath, Server.MapPath("../Analyst/")))
        return "Report file path is out of the report folder!";
      string xpath = string.Format("//Fields/{0}", path);
      try
      {
        XmlDocument doc = new XmlDocument();
        doc.XmlResolver = null;
        doc.Load(serverPath);

        XmlNode node = doc.SelectSingleNode(xpath);
        node.Attributes["visible"].Value = val;

        doc.Save(serverPath);
      }
      catch (Exception ex)
      {
        message = string.Format("Error: {0}", ex.Message);
      }
      return message;
    }

    private static bool IsInsideFolder(string fullPath, string folder)
    {
      // Appending one separator keeps a sibling such as "Analyst2" from matching "Analyst"; the
      // comparison ignores case.
      string baseDir = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        + Path.DirectorySeparatorChar;
      return fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase);
    }
  }
}
