/*
 * A serializable holder for one logged-in user's session data, such as name, level, login center,
 * server address, connection string and login time. Only UserID is fixed by the constructor and
 * cannot be changed afterwards; every other value is a settable property with no checks. PreDate
 * and ReservData start as empty strings and the other strings start as null until they are set.
 */
using System;

namespace WFM70.Lib
{
  /// <summary>
  /// Marking the class serializable lets the runtime serialize instances wherever a stored copy is
  /// needed.
  /// </summary>
  [Serializable]
  public class UserInfoData
  {
    private string _userid;
    private string _userKey;
    private string _userName;
    private string _loginCenter;
    private string _serverIP;
    private string _connString;
    private string _userLevel;
    private string _uselog;
    private string _moduletype;
    private string _preDate = "";
    /// <summary>
    /// Stays at DateTime.MinValue until it is set.
    /// </summary>
    private DateTime m_LoginTime;
    private string  _resvData = "";

    public UserInfoData(string user)
    {
      _userid = user;
    }

    public string UserID
    {
      get { return _userid; }
    }

    public string UserKey
    {
      get { return _userKey; }
      set { _userKey = value; }
    }

    public string UserName
    {
      get { return _userName; }
      set { _userName = value; }
    }

    public string LoginCenter
    {
      get { return _loginCenter; }
      set { _loginCenter = value; }
    }
    public string ServerIP
    {
      get { return _serverIP; }
      set { _serverIP = value; }
    }

    public string ConnString
    {
      get { return _connString; }
      set { _connString = value; }
    }
    public string UserLevel
    {
      get { return _userLevel; }
      set { _userLevel = value; }
    }

    public string UseLog
    {
      get { return _uselog; }
      set { _uselog = value; }
    }
    public string ModuleType
    {
      get { return _moduletype; }
      set { _moduletype = value; }
    }

    public string PreDate
    {
      get { return _preDate; }
      set { _preDate = value; }
    }

    public DateTime LoginTime
    {
      get { return m_LoginTime; }
      set { m_LoginTime = value; }
    }

    public string ReservData
    {
      get { return _resvData; }
      set { _resvData = value; }
    }
  }
}
