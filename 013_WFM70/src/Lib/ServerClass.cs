/*
 * Runs a background TCP listener that stores incoming replies into a shared table of pending
 * commands, keyed first by admin id and then by command id. Callers register an AdmCommandInfo
 * with AddCommand, read it back through IndexOfCommand to see whether _recvData has been filled,
 * and drop it with RemoveCommand or ClearCommand. Each accepted connection gets one receive of up
 * to 2048 bytes and is then closed. All access to the table goes through a lock on _reqList,
 * because the socket callbacks run on other threads than the callers.
 */
using System;
using System.Management;
using System.Text;
using System.IO;
using System.Threading;
using System.Net;
using System.Net.Sockets;
using System.Collections;

namespace WFM70.Lib
{
  public class ServerClass
  {
    private const int _port = 17772;
    /// <summary>
    /// When the table holds this many admin entries, the one with the lowest key is evicted before
    /// a reply is matched.
    /// </summary>
    private const int MAX_MSG_CNT = 50;
    private const int HEADER_LEN = 74;
    /// <summary>
    /// Sorted by admin id; each value is a SortedList of AdmCommandInfo keyed by _cmmdID.
    /// </summary>
    private SortedList _reqList;

    /// <summary>
    /// Lets the accept loop run one BeginAccept at a time: reset, start the accept, then wait until
    /// AcceptCallback signals.
    /// </summary>
    public ManualResetEvent allDone = new ManualResetEvent(false);

    public ServerClass()
    {
      _reqList = new SortedList();
    }

    public void Start()
    {
      try
      {
        Thread listenThread = new Thread(new ThreadStart(StartListening));
        listenThread.IsBackground = true;
        listenThread.Start();
      }
      catch (Exception)
      {
      }
    }

    private void StartListening()
    {
      // Listens only on the first address resolved for the host name.
      IPHostEntry iphostentry = Dns.Resolve(Dns.GetHostName());
      IPAddress ipAddress = iphostentry.AddressList[0];
      IPEndPoint localEndPoint = new IPEndPoint(ipAddress, _port);

      Socket listener = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);

      try
      {
        listener.Bind(localEndPoint);
        listener.Listen(100);  

        while (true)
        {
          allDone.Reset();
          listener.BeginAccept(new AsyncCallback(AcceptCallback), listener);
          allDone.WaitOne();
        }
      }
      catch (Exception)
      {
      }
    }

    private void AcceptCallback(IAsyncResult ar)
    {
      allDone.Set();
      Socket listener = (Socket)ar.AsyncState;
      Socket handler = listener.EndAccept(ar);

      StateObject state = new StateObject();
      state.workSocket = handler;
      handler.BeginReceive(state.buffer, 0, 2048, SocketFlags.None, new AsyncCallback(ReadCallback), state);
    }

    private void ReadCallback(IAsyncResult ar)
    {
      string msg = "";
      string cmd = "";
      int headerLen = HEADER_LEN - 1;

      StateObject state = (StateObject)ar.AsyncState;
      Socket handler = state.workSocket;

      int bytesRead = handler.EndReceive(ar);
      string data = Encoding.ASCII.GetString(state.buffer, 0, bytesRead);

      if (bytesRead > headerLen)
      {
        // Characters 25–32 give the admin id, trimmed, and 33–40 the command id, untrimmed, so it
        // must equal _cmmdID including padding. Only messages of at least 74 bytes are read.
        msg = data.Substring(25, 8).Trim();
        cmd = data.Substring(33, 8);
        lock (_reqList)
        {
          if (_reqList.Count == MAX_MSG_CNT)
          {
            _reqList.RemoveAt(0);
          }
          // Replies for an unknown admin or command id are dropped without adding any entry.
          if (_reqList.ContainsKey(msg))
          {
            SortedList cmds = (SortedList)_reqList[msg];
            if (cmds.ContainsKey(cmd))
            {
              ((AdmCommandInfo)cmds[cmd])._recvData = data;
            }
          }
        }
      }
      handler.Close();
    }

    public SortedList IndexOfCommand(string admid)
    {
      SortedList s = null;
      lock (_reqList)
      {
        if (_reqList.ContainsKey(admid))
        {
          s = (SortedList)_reqList[admid];
        }
      }
      return s;
    }

    public void AddCommand(Object admid, AdmCommandInfo cinfo)
    {
      SortedList lstCmd = null;
      lock (_reqList)
      {
        if (_reqList.ContainsKey(admid))
        {
          lstCmd = (SortedList)_reqList[admid];
          // SortedList.Add throws ArgumentException if the same command id is added twice for one
          // admin.
          lstCmd.Add(cinfo._cmmdID, cinfo);
        }
        else
        {
          lstCmd = new SortedList();
          lstCmd.Add(cinfo._cmmdID, cinfo);
          _reqList.Add(admid, lstCmd);
        }
      }
    }

    public void RemoveCommand(object admid, string cmdid)
    {
      lock (_reqList)
      {
        if (_reqList.ContainsKey(admid))
        {
          SortedList s = (SortedList)_reqList[admid];
          if (s == null)
          {
            return;
          }
          if (s.ContainsKey(cmdid))
          {
            s.Remove(cmdid);
            s.TrimToSize();
          }
        }
      }
    }

    public void ClearCommand(object admid)
    {
      lock (_reqList)
      {
        if (_reqList.ContainsKey(admid))
        {
          _reqList.Remove(admid);
          _reqList.TrimToSize();
        }
      }
    }
  }
}
