// Stand-in for the SCall ActiveX control (CTI client, CLSID 618CB2BC-...), which the agent desktop
// hosts through AxSCall to reach the CTI server and the telephony switch behind it. A request's
// arguments are set as properties and the request is a Cti* method; its results come back in
// properties and through the MessageArrive event. As it stands it keeps what is set, answers each
// request plainly (0 for success, empty text, the machine's time for CtiGetServerTime) and raises
// no events yet.
using System;
using System.Runtime.InteropServices;
using SCALLLib;

namespace ControlStandIns
{
    [Guid("618CB2BC-2366-4FCE-91AB-BE38B451CABA")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SCall : ConnectionPoints, _DSCall
    {
        public SCall() : base(typeof(_DSCallEvents))
        {
        }

        public virtual string AgentID { get; set; } = "";
        public virtual string Device { get; set; } = "";
        public virtual string ServerIP { get; set; } = "";
        public virtual string ConfigFile { get; set; } = "";
        public virtual string AgentLoginPasswd { get; set; } = "";
        public virtual string AgentCurrentPasswd { get; set; } = "";
        public virtual string AgentNewPasswd { get; set; } = "";
        public virtual string CallID { get; set; } = "";
        public virtual int CallIndex { get; set; }
        public virtual string Destination { get; set; } = "";
        public virtual int Remote { get; set; }
        public virtual string SVCName { get; set; } = "";
        public virtual string ReservedData { get; set; } = "";
        public virtual int TrsMode { get; set; }
        public virtual string GroupIDString { get; set; } = "";
        public virtual string OptionData { get; set; } = "";
        public virtual string NoAnsDisconnectOption { get; set; } = "";
        public virtual string AgentsList { get; set; } = "";
        public virtual string GroupList { get; set; } = "";
        public virtual string GroupsExList { get; set; } = "";
        public virtual string IncomingExtInfo { get; set; } = "";
        public virtual string DestinationMsg { get; set; } = "";
        public virtual string Message { get; set; } = "";

        public virtual int CtiLogin()
        {
            return 0;
        }

        public virtual string CtiGetMyInfo()
        {
            return "";
        }

        public virtual int CtiLogout()
        {
            return 0;
        }

        public virtual int LastReturnValue()
        {
            return 0;
        }

        public virtual int CtiBreak(int nOption)
        {
            return 0;
        }

        public virtual int CtiDND(int nbOption)
        {
            return 0;
        }

        public virtual int CtiMakeCall()
        {
            return 0;
        }

        public virtual int CtiAnswer()
        {
            return 0;
        }

        public virtual int CtiDisconnect()
        {
            return 0;
        }

        public virtual int CtiHold()
        {
            return 0;
        }

        public virtual int CtiRetrieve()
        {
            return 0;
        }

        public virtual int CtiConsultEx()
        {
            return 0;
        }

        public virtual int CtiTransferEx()
        {
            return 0;
        }

        public virtual int CtiTransfer()
        {
            return 0;
        }

        public virtual int CtiReconnect()
        {
            return 0;
        }

        public virtual int CtiConference()
        {
            return 0;
        }

        public virtual int CtiEndReady()
        {
            return 0;
        }

        public virtual string CtiErrorMessage()
        {
            return "";
        }

        public virtual string CtiWhoIsCaller()
        {
            return "";
        }

        public virtual int CtiReceiveMessage()
        {
            return 0;
        }

        public virtual int CtiGetAgentsList(int nOption)
        {
            return 0;
        }

        public virtual int CtiCallbackDone()
        {
            return 0;
        }

        public virtual int CtiAbandonedDone()
        {
            return 0;
        }

        public virtual string ArrivedMessage()
        {
            return "";
        }

        public virtual string ArrivedMessageDesc()
        {
            return "";
        }

        public virtual string CtiAgentCallState(int nIndex)
        {
            return "";
        }

        public virtual int CtiResetCallInfoList(int nIndex)
        {
            return 0;
        }

        public virtual int CtiGetGroupsEx(int nOption)
        {
            return 0;
        }

        public virtual int CtiSetServerIP()
        {
            return 0;
        }

        public virtual int CtiGroupInfoChange(string sData)
        {
            return 0;
        }

        public virtual string CtiGetSystemWideParameter(int nOption)
        {
            return "";
        }

        public virtual int CtiEmergencyRecording(string sData)
        {
            return 0;
        }

        public virtual void ReloadConfig()
        {
        }

        public virtual string CtiGetMyBlendInfo()
        {
            return "";
        }

        public virtual string CtiUpdateAgentInfo(int nOption)
        {
            return "";
        }

        public virtual string CtiGroupResultCodeList(string sData)
        {
            return "";
        }

        public virtual int CtiGroupResultCodeReg(string sData)
        {
            return 0;
        }

        public virtual string CtiGetServerTime()
        {
            return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
        }

        public virtual void CtiSetLoglevel(short nlevel)
        {
        }

        public virtual int CtiGetAgentSplits(string strAgentID, string strDeviceNo)
        {
            return 0;
        }

        public virtual int CtiLoginToSplit(int nSplitCnt, string strSplits)
        {
            return 0;
        }

        public virtual int CtiLogoutSplit(string strSplit)
        {
            return 0;
        }

        public virtual int CtiGetSplitAgents(int nOption, string sSplitID)
        {
            return 0;
        }

        protected void OnMessageArrive()
        {
            foreach (_DSCallEvents sink in Sinks<_DSCallEvents>())
            {
                sink.MessageArrive();
            }
        }
    }
}
