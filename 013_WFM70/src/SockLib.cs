/*
 * Sends fixed-layout text packets to other servers over TCP. S_PACKET assembles padded header
 * fields and a data part into PacketStream, with the data length written as four digits.
 * SendAndGet connects, sends the whole stream and collects the reply until the peer closes or goes
 * quiet, while SendAndClose sends without waiting for an answer. GetNumberStream and
 * GetStringStream pad or cut values to fixed widths. Text is converted with Encoding.Default in
 * both directions, so byte counts follow the system code page.
 */
using System;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Data;
using System.IO;

namespace WFM70
{
  public class SockLib
  {
    public SockLib()
    {
    }

    /// <summary>
    /// A name that does not match ValidateIpAddress is resolved by DNS, and its first address is
    /// used.
    /// </summary>
    public static Socket SockConnect(string ip, int port)
    {
      string HostName = ip;
      if (ValidateIpAddress(HostName) == false)
      {
        IPHostEntry hp = Dns.GetHostByName(HostName);
        IPAddress[] iplist = hp.AddressList;
        HostName = iplist[0].ToString();
      } 

      IPAddress servip = IPAddress.Parse(HostName);
      IPEndPoint ipEndPoint = new IPEndPoint(servip, port);
      Socket socket = new Socket(
                                AddressFamily.InterNetwork,
                                SocketType.Stream,
                                ProtocolType.Tcp);
      socket.Connect(ipEndPoint);

      return socket;
    }

    public static string SendAndGet(string text, string ip, int port)
    {
      byte[] sendbuf = Encoding.Default.GetBytes(text);
      byte[] recvbuf = new byte[10240];
      string strRet = null;
      Socket socket;

      try
      {
        socket = SockConnect(ip, port);
        if (!socket.Connected)
          return null;
      }
      catch (SocketException)
      {
        return null;
      }

      int sendlen;
      try
      {
        sendlen = socket.Send(sendbuf, sendbuf.Length, 0);
      }
      catch (SocketException)
      {
        socket.Close();
        return null;
      }

      if (sendlen != sendbuf.Length)
      {
        socket.Close();
        return null;
      }

      // In non-blocking mode, Receive throws SocketException when nothing is waiting, so the catch
      // below counts empty polls spaced 100 ms apart.
      socket.Blocking = false;

      int len = 1, cnt = 0;
      bool exitLoop = false;
      MemoryStream recvData = new MemoryStream();
      do
      {
        try
        {
          len = socket.Receive(recvbuf, recvbuf.Length, 0);
          recvData.Write(recvbuf, 0, len);
          cnt = 0;
        }
        catch (SocketException)
        {
          // Once a header has come, one quiet pause ends the reply.
          if (++cnt > 30 || (cnt > 1 && recvData.Length >= S_PACKET.HEADER_LENGTH)) 
            break;
          System.Threading.Thread.Sleep(100);
          continue;
        }

        // A zero-length read means the peer closed the connection, which ends the reply.
        if (len == 0)
          exitLoop = true;
      }
      while (!exitLoop);

      socket.Close();
      // Without data, the 31st empty poll, after about 3 seconds, breaks the loop; a shorter reply
      // is returned as null. A reply that reached header length, or a short one ended by the peer
      // closing, is returned as text.
      if (cnt > 30 && recvData.Length < S_PACKET.HEADER_LENGTH) 
        return null;

      strRet = Encoding.Default.GetString(recvData.ToArray());
      return strRet;
    }

    public static bool SendToServer(string serverip, S_PACKET Packet, string ServerPort)
    {
      // Returns true only when SendAndGet produced a reply; ServerPort must parse as an integer or
      // Convert throws.
      if (SendAndGet(Packet.PacketStream, serverip, Convert.ToInt32(ServerPort)) == null)
      {
        return false;
      }
      else
      {
        return true;
      }
    }
    
    public static string GetNumberStream(string source, int resizingLength)
    {
      // Left-pads with zeros and keeps the leading characters: ("42", 4) gives "0042", while
      // ("12345", 4) gives "1234".
      return source.PadLeft(resizingLength, '0').Substring(0, resizingLength);
    }
    public static string GetStringStream(string source, int resizingLength)
    {
      // The width counts bytes, not characters: ("ab", 4) gives "ab" plus two spaces, and longer
      // input is cut to the first resizingLength bytes.
      byte[] arrByte = Encoding.Default.GetBytes(source);
      byte[] reSizingByte = new byte[resizingLength];
      if (arrByte.Length > resizingLength)
      {
        Array.Copy(arrByte, 0, reSizingByte, 0, resizingLength);
      }
      else
      {
        Array.Copy(arrByte, 0, reSizingByte, 0, arrByte.Length);
        for (int i = arrByte.Length; i < resizingLength; i++)
        {
          reSizingByte[i] = 0x20; //SP
        }
      }
      return Encoding.Default.GetString(reSizingByte);
    }

    public static bool ValidateIpAddress (String IpAddress)
    {
      string pattern = @"^([0-2]?[0-5]?[0-5]\.){3}[0-2]?[0-5]?[0-5]$";
      return Regex.IsMatch(IpAddress, pattern);
    }

    public static bool SendAndClose(string svrip, S_PACKET Packet, string ServerPort)
    {
      byte[] sendbuf = Encoding.Default.GetBytes(Packet.PacketStream);
      Socket socket;
      string ip = svrip;
      int port =  Convert.ToInt32(ServerPort);

      try
      {
        socket = SockConnect(ip, port);
      }
      catch (SocketException)
      {
        return false;
      }

      try
      {
        socket.Send(sendbuf, sendbuf.Length, 0);
      }
      catch (SocketException)
      {
        socket.Close();
        return false;
      }

      // Shutting down the send side tells the peer that no more data follows before the socket
      // closes.
      socket.Shutdown(SocketShutdown.Send);
      socket.Blocking = false;
      socket.Close();

      return true;
    }
  }
  
  /// <summary>
  /// PacketStream joins these fields in declaration order, and that order is the wire layout.
  /// </summary>
  public class S_PACKET
  {
    public string Avail;    
    public string ClassId;       
    private string Len;          
    public string Seq;
    public string IP;       
    public string TelNo;         
    public string ScreenId;           
    public string AgentStatus;                 
    public string Call_Number;      
    public string Call_Id;        
    public string Flag;
    public string Error;
    public string Reserve;        
    private string DataValue;

    public static int HEADER_LENGTH  
    {
      get 
      { 
        // SendAndGet uses this value only as the minimum reply size that counts as a complete
        // reply.
        return 52;
      } 
    }
  
    public S_PACKET(string classid, string seq, string telno, string flag, string error, string reserve)
    {
      string ip = "127.0.0.1      ";
      this.Avail = "BP";
      // ClassId, Seq and Flag are cut to 3, 1 and 1 characters and throw if shorter; TelNo, Error
      // and Reserve are padded but never cut.
      this.ClassId = classid.Substring(0, 3);
      this.Seq = seq.Substring(0, 1);
      this.IP = ip;
      this.TelNo = telno.PadRight(8, ' ');
      this.ScreenId = "        ";
      this.AgentStatus = "0000000000";
      this.Call_Number = "00";
      this.Call_Id = "**********";
      this.Flag = flag.Substring(0, 1);
      this.Error = error.PadRight(5, '0');
      this.Reserve = reserve.PadRight(5, ' ');
      this.DataValue = "";
      this.Len = "0000";
    }

    public string Data
    {
      get
      {
        return DataValue;
      }
      set
      {
        // Len is the data's byte count in the default code page, as four digits: "abc" gives
        // "0003".
        this.Len = String.Format("{0:D4}", System.Text.Encoding.Default.GetByteCount(value));
        this.DataValue = value;
      }
    }

    public string NoLenData
    {
      set
      {
        // Replaces the data but leaves Len at its previous value.
        this.DataValue = value;
      }
    }

    public string PacketStream
    {
      get
      {
        return 
          Avail +  
          ClassId +
          Len +
          Seq +
          IP +
          TelNo +
          ScreenId +
          AgentStatus +
          Call_Number +
          Call_Id + 
          Flag + 
          Error +
          Reserve +
          DataValue;
      }
    }
  }

  /// <summary>
  /// One pending command tracked by ServerClass; its listener fills _recvData when a reply with a
  /// matching admin id and command id arrives.
  /// </summary>
  public class AdmCommandInfo
  {
    public string _cmmdID;
    public string _actTime;
    public string _actDesc;
    public string _recvData;
  }
}
