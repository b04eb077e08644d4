// Stand-in for the SCP_WBD ActiveX control (wallboard client, CLSID C23CE03B-...), which the agent
// desktop hosts through AxSCP_WBD to fetch the wallboard statistics from the CTI server. As it
// stands it keeps what it is told (server, port, agent, the statistics asked for) and answers
// every request plainly: Connect and Disconnect succeed (0), no values and no messages arrive.
using System.Collections.Generic;
using System.Runtime.InteropServices;
using SCP_WBDLib;

namespace ControlStandIns
{
    [Guid("C23CE03B-E8F1-4A46-91A9-524DE9C0FCDC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SCP_WBD : ConnectionPoints, _DSCP_WBD
    {
        protected string ServerIP = "";
        protected int ServerPort;
        protected string AgentID = "";
        protected string AgentTel = "";
        protected string GroupIndex = "";
        /// <summary>Statistic item index by wallboard position, as SaveDataProcess set them.</summary>
        protected readonly Dictionary<int, int> Items = new Dictionary<int, int>();

        public SCP_WBD() : base(typeof(_DSCP_WBDEvents))
        {
        }

        public virtual int DataCount { get; set; }

        public virtual void SetSVRIP(string lpszSVRIP)
        {
            ServerIP = lpszSVRIP;
        }

        public virtual void SetnPort(int lSVRPort)
        {
            ServerPort = lSVRPort;
        }

        public virtual int Connect()
        {
            return 0;
        }

        public virtual int Disconnect()
        {
            return 0;
        }

        public virtual void SetAgtID(string lpszAgtID)
        {
            AgentID = lpszAgtID;
        }

        public virtual void SetAgtTel(string lpszAgtTel)
        {
            AgentTel = lpszAgtTel;
        }

        public virtual int GetMsgDef(int lDataIndex)
        {
            return 0;
        }

        public virtual string ServerMessage()
        {
            return "";
        }

        public virtual void SaveDataProcess(int lDataIndex, int lValue)
        {
            Items[lDataIndex] = lValue;
        }

        public virtual string strReturnValue(short nGroup, int lDataIndex)
        {
            return "";
        }

        public virtual void MGroupCHG(string strGroupIndex)
        {
            GroupIndex = strGroupIndex;
        }

        public virtual void AboutBox()
        {
        }

        protected void OnDataReceive()
        {
            foreach (_DSCP_WBDEvents sink in Sinks<_DSCP_WBDEvents>())
            {
                sink.DataReceive();
            }
        }

        protected void OnServerMessage()
        {
            foreach (_DSCP_WBDEvents sink in Sinks<_DSCP_WBDEvents>())
            {
                sink.ServerMessage();
            }
        }

        protected void OnDisConnectServer(int lErrorCode, string strECode)
        {
            foreach (_DSCP_WBDEvents sink in Sinks<_DSCP_WBDEvents>())
            {
                sink.DisConnectServer(lErrorCode, strECode);
            }
        }
    }
}
