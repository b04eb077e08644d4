/*
 * Looks up localized page strings from the WFM70.Resource.Pages resources, and separately builds
 * system settings from the application configuration. StringManager takes its culture from the
 * browser's first preferred language, from a culture name or from a given CultureInfo;
 * GetStringRes falls back to the key itself when no text is found. SystemInfo reads AppSettings
 * once, at construction, into the connection string, server IP, center id and port.
 */
using System;
using System.Reflection;
using System.Resources;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web;
using System.Web.UI.HtmlControls;

namespace WFM70.Lib
{
  public class StringManager
  {
    private const string ResFile = "WFM70.Resource.Pages";
    private ResourceManager resManager;
    private CultureInfo ci;
    
    public StringManager()
    {
      HttpContext page = HttpContext.Current;

      string[] langUser = page.Request.UserLanguages;
      // Only the first accepted language is used, stripped of any weight and region, so
      // "en-US;q=0.8" becomes "en"; with no header the name is empty.
      string[] langArr = (langUser != null && langUser.Length > 0) ? langUser[0].Split(new char[]{';'}) : new string[]{""};
      string langString = langArr[0];
      int pos = langString.IndexOf("-");
      if (pos > 0)
        langString = langString.Substring(0, pos);
      
      try
      {
        // A name that the runtime does not recognize throws ArgumentException, and the invariant
        // culture is used instead.
        this.ci = CultureInfo.CreateSpecificCulture(langString);
      }
      catch (ArgumentException)
      {
        this.ci = CultureInfo.InvariantCulture;
      }
      this.resManager = new ResourceManager(ResFile, Assembly.GetExecutingAssembly());
    }

    public StringManager(string name)
    {
      this.ci = new CultureInfo(name);
      this.resManager = new ResourceManager(ResFile, Assembly.GetExecutingAssembly());
    }

    public StringManager(CultureInfo curci)
    {
      this.ci = curci;
      this.resManager = new ResourceManager(ResFile, Assembly.GetExecutingAssembly());
    }

    public string GetStringRes(string src)
    {
      string sRetValue = null;
      try
      {
        // A missing key and any failed lookup both return src unchanged, so a non-null src always
        // yields a non-null string.
        sRetValue = this.resManager.GetString(src, this.ci);
        if (sRetValue == null)
        {
          sRetValue = src;
        }
      }
      catch (Exception)
      {
        sRetValue = src;
      }
      return sRetValue;
    }
  }

  public class SystemInfo
  {
    /// <summary>
    /// These defaults hold only until InitSystemInfo overwrites them in the constructor.
    /// </summary>
    private string m_sIServerIP = "127.0.0.1";
    private string m_sIServerID = "00";
    private string m_sDBConnection = "local";
    private int m_nPortForSvr = 18828;

    public SystemInfo()
    {
      this.InitSystemInfo();
    }

    #region 속성관련
    public string IServerIP
    {
      get { return m_sIServerIP; }
      set { m_sIServerIP = value; }
    }
    public string IServerID
    {
      get { return m_sIServerID; }
    }

    public string DBConnection
    {
      get { return m_sDBConnection; }
      set { m_sDBConnection = value; }
    }
    public int PortForSvr
    {
      get { return m_nPortForSvr; }
    }
    #endregion

    private void InitSystemInfo()
    {
      bool isNamedInstance = false;
      string instanceName = System.Configuration.ConfigurationSettings.AppSettings["InstanceName"];
      // InstanceName must be present in the configuration; a non-empty value is appended as a
      // "\name" suffix, so Database "local" with InstanceName "SQL1" gives server=(local)\SQL1.
      if (instanceName.Length > 0) isNamedInstance = true;
      string namesInst = isNamedInstance ? "\\" + instanceName : "";

      string database = System.Configuration.ConfigurationSettings.AppSettings["Database"];
      string server = (database.ToLower() == "local") ? "(local)" : database;
      string connFormat = "server={0}{1}; database=ACDDB; User ID={2}; Password={3};";
      m_sDBConnection = string.Format(connFormat, server, namesInst, System.Configuration.ConfigurationSettings.AppSettings["DBUserID"], System.Configuration.ConfigurationSettings.AppSettings["DBPassword"]);

      m_sIServerIP = System.Configuration.ConfigurationSettings.AppSettings["M_SERVER_IP"];
      m_sIServerID = System.Configuration.ConfigurationSettings.AppSettings["CURCENTER"];

      // SVR_IN_PORT must be an integer string, or construction throws.
      m_nPortForSvr = int.Parse(System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"]);
    }
  }
}
