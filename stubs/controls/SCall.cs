// Stand-in for the SCall ActiveX control (CTI client, CLSID 618CB2BC-...), which the agent desktop
// hosts through AxSCall to reach the CTI server and the telephony switch behind it. Neither is
// rebuilt: this class plays both for the one agent of its desktop. It keeps the agent's state
// (logged in or out, ready, break and its reason, wrap-up, DND, splits joined) and calls (each with
// an id and a state) and answers each request from that state, raising MessageArrive with the
// event texts the desktop handles (ArrivedMessage, ArrivedMessageDesc). Splits, break reasons,
// agents, the supervisor's number and result codes come from SCall.ini beside this assembly. For
// each split it counts the ACD calls offered, answered (and how long each rang), abandoned, and the
// callback requests, which the wallboard stand-in (SCP_WBD) shows with the calls ringing now.
// What a switch gets from outside (a customer ringing in or hanging up, an abandoned call, a
// callback request, a broadcast message) arrives as one-line commands on a loopback port set in
// the desktop's SmartCall.ini ([Switch] Command Port; one port per process, serving the control
// that read it last), answered "OK ..." or "ERR ...":
//   CALL <number> [split=<group code>] [cust=<customer id>] [grade=<g>] [dnis=<number>] [data=<text to the end>]
//   HANGUP [<number>]  (the caller hangs up; a call still ringing counts as abandoned)
//   ABANDON <number> [cust=<id>]      CALLBACK <number> [cust=<id>] [split=<group code>]      MESSAGE <text>
// Events are raised on the thread that created the control (its SynchronizationContext), after
// the request that caused them has returned.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;
using SCALLLib;

namespace ControlStandIns
{
    [Guid("618CB2BC-2366-4FCE-91AB-BE38B451CABA")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SCall : ConnectionPoints, _DSCall
    {
        // return codes (LastReturnValue) and the CtiErrorMessage text that goes with each
        private const int OK = 0, NotLoggedIn = 1, Refused = 2, WrongState = 3, NoCall = 4, BadDestination = 5,
            NotFound = 6, NoServer = 96, AlreadyLoggedIn = 97;
        private const int MaxCalls = 8;

        internal class Call
        {
            public string ID;
            public char State;          // I ringing, E dialling out, B connected, L held, C conference
            public string Number;
            public bool Consult;        // made by CtiConsultEx while another call is held
            public bool Connected;      // was connected at some time (wrap-up follows)
            public string CallerInfo = "";
            public string Split = "";   // the split an ACD call rang in
            public DateTime Rang;
        }

        /// <summary>What the switch counted for a split since the control was made (the wallboard stand-in SCP_WBD shows it).</summary>
        internal class Tally
        {
            public int Offered, Abandoned, Callbacks;
            public readonly List<int> Waits = new List<int>();   // seconds each answered ACD call rang
        }

        internal class Agent
        {
            public string ID, Password, Extension, Name, Permissions, Flags;
            public char State;          // the state reported for an agent not logged in here
            public List<string[]> Splits = new List<string[]>();   // code, skill, priority
        }

        private class Entry
        {
            public DateTime Time;
            public string CustID, Number;
        }

        private readonly Dictionary<string, List<KeyValuePair<string, string>>> data;
        private readonly Dictionary<string, Agent> agents;
        internal readonly List<Call> calls = new List<Call>();
        internal readonly Dictionary<string, Tally> tallies = new Dictionary<string, Tally>();
        private readonly List<string> callsSeen = new List<string>();
        private readonly List<Entry> abandoned = new List<Entry>(), callbacks = new List<Entry>();
        private readonly Queue<string> letters = new Queue<string>();
        private static TcpListener listener;   // one port per process; it serves the control that last read its settings
        internal static SCall commandTarget;   // also the control the wallboard stand-in (SCP_WBD) follows
        private bool serverSet;
        private Agent me;               // the agent logged in here, or null
        private string myDevice = "";
        private DateTime loginTime;
        internal int breakCode;         // 0: not on break
        private bool ready, wrapUp, dnd;
        private char nadOption = 'P';
        internal readonly Dictionary<string, string[]> joined = new Dictionary<string, string[]>();   // code -> skill, priority
        private int lastReturn;
        private string lastError = "";
        private string arrived = "", arrivedDesc = "";
        private int nextCallID;

        public SCall() : base(typeof(_DSCallEvents))
        {
            data = ReadIni(Path.Combine(Path.GetDirectoryName(typeof(SCall).Assembly.Location), "SCall.ini"));
            agents = ReadAgents(data);
            nextCallID = (int)(DateTime.Now.TimeOfDay.TotalSeconds * 10);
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

        #region Server, login and agent state

        public virtual int CtiSetServerIP()
        {
            string host = (ServerIP ?? "").Trim();
            serverSet = IsThisMachine(host);
            return serverSet ? Done() : Fail(NoServer, "Cannot connect to the CTI server " + host + ".");
        }

        public virtual int CtiLogin()
        {
            int rc = CheckLogin();
            if (rc != OK)
            {
                return rc;
            }
            foreach (string[] split in me.Splits)
            {
                joined[split[0]] = new[] { split[1], split[2] };
            }
            return Done();
        }

        public virtual int CtiLoginToSplit(int nSplitCnt, string strSplits)
        {
            List<string[]> wanted = new List<string[]>();
            for (int i = 0; i < nSplitCnt; i++)
            {
                if (strSplits == null || strSplits.Length < 14 * (i + 1) || SplitName(strSplits.Substring(14 * i, 12)) == null)
                {
                    return Fail(NotFound, "Unknown split in the login request.");
                }
                wanted.Add(new[] { strSplits.Substring(14 * i, 12), strSplits.Substring(14 * i + 12, 1), strSplits.Substring(14 * i + 13, 1) });
            }
            if (me == null)
            {
                int rc = CheckLogin();
                if (rc != OK)
                {
                    return rc;
                }
            }
            foreach (string[] split in wanted)
            {
                joined[split[0]] = new[] { split[1], split[2] };
            }
            return Done();
        }

        /// <summary>Logs the agent and device set in AgentID and Device in, with no split joined yet.</summary>
        private int CheckLogin()
        {
            Agent agent;
            if (!serverSet)
            {
                return Fail(NoServer, "The CTI server address is not set.");
            }
            if (me != null)
            {
                return Fail(AlreadyLoggedIn, "Agent " + me.ID + " is already logged in.");
            }
            if (!agents.TryGetValue((AgentID ?? "").Trim(), out agent) || agent.Password != AgentLoginPasswd || (Device ?? "").Trim() == "")
            {
                Raise("Error Arrived", "Login failed.");
                return Fail(Refused, "Invalid agent ID, extension or password.");
            }
            me = agent;
            myDevice = Device.Trim();
            loginTime = DateTime.Now;
            breakCode = 0;
            ready = wrapUp = dnd = false;
            joined.Clear();
            return OK;
        }

        public virtual int CtiLogout()
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            LogOut();
            return Done();
        }

        private void LogOut()
        {
            me = null;
            joined.Clear();
            calls.Clear();
            Raise("Logged Out", "Logged Out");
        }

        public virtual int CtiLogoutSplit(string strSplit)
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            if (strSplit == null || !joined.Remove(strSplit))
            {
                return Fail(NotFound, "Agent is not logged in to split " + strSplit + ".");
            }
            if (joined.Count == 0)
            {
                LogOut();
            }
            return Done();
        }

        public virtual int CtiBreak(int nOption)
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            if (nOption == 0)
            {
                if (breakCode == 0)
                {
                    Raise("Error Arrived", "Break is failed. (End Break)");
                    return Fail(WrongState, "Agent is not on break.");
                }
                breakCode = 0;
                ready = true;
                Raise("Reset Break Event Arrived", "Break ended");
                return Done();
            }
            string label = Section("Breaks").Where(b => b.Key == nOption.ToString()).Select(b => b.Value.Split(',')[0]).FirstOrDefault();
            if (label == null)
            {
                return Fail(NotFound, "Unknown break reason " + nOption + ".");
            }
            breakCode = nOption;
            wrapUp = false;
            Raise("Set Break Event Arrived", "Break: " + label);
            return Done();
        }

        /// <summary>Ends wrap-up (or the not-ready state after login): the agent becomes available.</summary>
        public virtual int CtiEndReady()
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            if (!wrapUp && (ready || breakCode != 0))
            {
                return Fail(WrongState, "Agent is not in wrap-up.");
            }
            wrapUp = false;
            ready = true;
            Raise("Screen Update", "Available");
            return Done();
        }

        public virtual int CtiDND(int nbOption)
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            dnd = nbOption != 0;
            Raise(dnd ? "DND On Event Arrived" : "DND Off Event Arrived", dnd ? "Do Not Disturb on" : "Do Not Disturb off");
            return Done();
        }

        /// <summary>1: change the password (AgentCurrentPasswd to AgentNewPasswd); 2: the no-answer option (NoAnsDisconnectOption, P or W).</summary>
        public virtual string CtiUpdateAgentInfo(int nOption)
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.").ToString();
            }
            if (nOption == 1)
            {
                if (AgentCurrentPasswd != me.Password || string.IsNullOrEmpty(AgentNewPasswd))
                {
                    return Fail(Refused, "The current password is not correct.").ToString();
                }
                me.Password = AgentNewPasswd;
            }
            else if (nOption == 2 && (NoAnsDisconnectOption == "P" || NoAnsDisconnectOption == "W"))
            {
                nadOption = NoAnsDisconnectOption[0];
            }
            else
            {
                return Fail(WrongState, "Unknown agent information option " + nOption + ".").ToString();
            }
            return Done().ToString();
        }

        public virtual int CtiGroupInfoChange(string sData)
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            int start, count = CountOf(sData, 16, out start);
            if (count < 0)
            {
                return Fail(WrongState, "Malformed split information.");
            }
            for (int i = 0; i < count; i++)
            {
                string item = sData.Substring(start + 16 * i, 16);
                if (!joined.ContainsKey(item.Substring(2, 12)))
                {
                    return Fail(NotFound, "Agent is not logged in to split " + item.Substring(2, 12) + ".");
                }
            }
            for (int i = 0; i < count; i++)
            {
                string item = sData.Substring(start + 16 * i, 16);
                joined[item.Substring(2, 12)] = new[] { item.Substring(14, 1), item.Substring(15, 1) };
            }
            return Done();
        }

        /// <summary>The agent state: Z logged out, B on a call, S wrap-up, P break, W available, L logged in but not ready.</summary>
        internal char AgentState()
        {
            if (me == null)
            {
                return 'Z';
            }
            return calls.Count > 0 ? 'B' : wrapUp ? 'S' : breakCode != 0 ? 'P' : ready ? 'W' : 'L';
        }

        #endregion

        #region What the desktop reads about the agent, splits and switch

        public virtual string CtiGetMyInfo()
        {
            if (me == null)
            {
                Fail(NotLoggedIn, "Agent is not logged in.");
                return "";
            }
            StringBuilder s = new StringBuilder();
            s.Append(Pad(me.ID, 12)).Append(Pad(me.Name, 32)).Append(AgentState()).Append(Pad(myDevice, 12))
                .Append(loginTime.ToString("yyyyMMddHHmmss")).Append('1').Append(Pad(me.Permissions, 32))
                .Append(nadOption).Append(Pad(me.Flags, 3)).Append(Math.Min(joined.Count, 9));
            foreach (KeyValuePair<string, string[]> split in joined.Take(9))
            {
                s.Append(Setting("Center")).Append(split.Key).Append(split.Value[0]).Append(split.Value[1]).Append(HasResultCodes(split.Key) ? 'Y' : 'N');
            }
            Done();
            return s.ToString();
        }

        public virtual string CtiGetMyBlendInfo()
        {
            Done();
            return me == null ? "" : string.Join("", joined.Keys.ToArray());
        }

        /// <summary>GroupList: agent id (8), count (4), then per split its code (12), name (30), skill and priority.</summary>
        public virtual int CtiGetAgentSplits(string strAgentID, string strDeviceNo)
        {
            Agent agent;
            if (!agents.TryGetValue((strAgentID ?? "").Trim(), out agent))
            {
                GroupList = "";
                return Fail(Refused, "Unknown agent ID " + strAgentID + ".");
            }
            StringBuilder s = new StringBuilder(Pad(agent.ID, 8) + agent.Splits.Count.ToString("D4"));
            foreach (string[] split in agent.Splits)
            {
                string[] now = agent == me && joined.ContainsKey(split[0]) ? joined[split[0]] : new[] { split[1], split[2] };
                s.Append(split[0]).Append(Pad(SplitName(split[0]), 30)).Append(now[0]).Append(now[1]);
            }
            GroupList = s.ToString();
            return Done();
        }

        /// <summary>
        /// 0: the switch settings (auto answer at 4, wrap-up time at 10, supervisor at 14, recorder at 46);
        /// 1: the break reasons; 2: the agents; 3: the groups: each area (primary and secondary id *****),
        /// each primary group (secondary id *****), then the splits.
        /// </summary>
        public virtual string CtiGetSystemWideParameter(int nOption)
        {
            StringBuilder s = new StringBuilder();
            switch (nOption)
            {
                case 0:
                    s.Append("0000").Append(Pad(Setting("Auto Answer"), 5)).Append(' ').Append(Setting("Wrap Up").PadLeft(3)).Append(' ')
                        .Append(Pad(Setting("Supervisor"), 32)).Append(Setting("Call Recorder"));
                    break;
                case 1:
                    s.Append(Section("Breaks").Count.ToString("D4"));
                    foreach (KeyValuePair<string, string> b in Section("Breaks"))
                    {
                        string[] f = b.Value.Split(',');
                        s.Append(b.Key.PadLeft(3)).Append(f.Length > 1 && f[1].Trim() == "Y" ? 'Y' : 'N').Append(Pad(f[0], 50));
                    }
                    break;
                case 2:
                    s.Append(agents.Count.ToString("D4"));
                    foreach (Agent agent in agents.Values)
                    {
                        s.Append(Pad(agent.ID, 8)).Append(Pad(agent.Name, 30));
                    }
                    break;
                case 3:
                    List<string> codes = Section("Splits").Select(c => c.Key).ToList();
                    List<string> areas = codes.Select(c => c.Substring(0, 2)).Distinct().ToList();
                    List<string> groups = codes.Select(c => c.Substring(0, 7)).Distinct().ToList();
                    s.Append((areas.Count + groups.Count + codes.Count).ToString("D4"));
                    foreach (string area in areas)
                    {
                        s.Append(area).Append("**********").Append('Y').Append(Pad("Area " + area, 30));
                    }
                    foreach (string group in groups)
                    {
                        s.Append(group).Append("*****").Append('Y').Append(Pad("Group " + group.Substring(2), 30));
                    }
                    foreach (string split in codes)
                    {
                        s.Append(split).Append('Y').Append(Pad(SplitName(split), 30));
                    }
                    break;
                default:
                    Fail(NotFound, "Unknown system parameter " + nOption + ".");
                    return "";
            }
            Done();
            return s.ToString();
        }

        /// <summary>GroupsExList for the center and area in OptionData: count (4), then primary group id (5) and name (30).</summary>
        public virtual int CtiGetGroupsEx(int nOption)
        {
            string area = (OptionData ?? "").Length >= 4 ? OptionData.Substring(2, 2) : "";
            List<string> codes = Section("Splits").Select(s => s.Key).Where(c => c.StartsWith(area, StringComparison.Ordinal)).ToList();
            GroupsExList = codes.Count.ToString("D4") + string.Concat(codes.Select(c => Pad(c.Substring(2, 5), 5) + Pad(SplitName(c), 30)));
            return Done();
        }

        /// <summary>AgentsList for split sSplitID: count (4), then agent id (8), name (30), device (8), usable and state.</summary>
        public virtual int CtiGetSplitAgents(int nOption, string sSplitID)
        {
            if (SplitName(sSplitID) == null)
            {
                return Fail(NotFound, "Unknown split " + sSplitID + ".");
            }
            List<Agent> members = agents.Values.Where(a => a.Splits.Any(s => s[0] == sSplitID)).ToList();
            AgentsList = members.Count.ToString("D4") + string.Concat(members.Select(a =>
                Pad(a.ID, 8) + Pad(a.Name, 30) + Pad(DeviceOf(a), 8) + "Y" + StateOf(a)));
            return Done();
        }

        /// <summary>AgentsList for the split in OptionData ("00" and its code): the header (14), count (4), then extension (8), agent id (8), name (30), state and two blanks.</summary>
        public virtual int CtiGetAgentsList(int nOption)
        {
            string code = (OptionData ?? "").Length >= 14 ? OptionData.Substring(2, 12) : "";
            if (SplitName(code) == null)
            {
                return Fail(NotFound, "Unknown split " + OptionData + ".");
            }
            List<Agent> members = agents.Values.Where(a => a.Splits.Any(s => s[0] == code)).ToList();
            AgentsList = Pad(OptionData, 14) + members.Count.ToString("D4") + string.Concat(members.Select(a =>
                Pad(DeviceOf(a), 8) + Pad(a.ID, 8) + Pad(a.Name, 30) + StateOf(a) + "  "));
            return Done();
        }

        /// <summary>The result codes of the groups in sData (count, then center and code of each): count (4), then group (14), category code and name, code and name (2 + 30 each).</summary>
        public virtual string CtiGroupResultCodeList(string sData)
        {
            int start, count = CountOf(sData, 14, out start);
            if (count < 0)
            {
                Fail(WrongState, "Malformed group list.");
                return "";
            }
            List<string> records = new List<string>();
            for (int i = 0; i < count; i++)
            {
                string group = sData.Substring(start + 14 * i, 14);
                foreach (KeyValuePair<string, string> code in Section("Result Codes").Where(c => c.Key == group.Substring(2)))
                {
                    string[] f = code.Value.Split(',');
                    records.Add(group + Pad(f[0], 2) + Pad(f[1], 30) + Pad(f[2], 2) + Pad(f[3], 30));
                }
            }
            Done();
            return records.Count.ToString("D4") + string.Concat(records);
        }

        public virtual int CtiGroupResultCodeReg(string sData)
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            if (sData == null || sData.Length < 16 || !callsSeen.Contains(sData.Substring(0, 16).Trim()))
            {
                return Fail(NoCall, "No such call to register a result for.");
            }
            return Done();
        }

        public virtual string CtiGetServerTime()
        {
            return DateTime.Now.ToString("yyyyMMddHHmmss");
        }

        public virtual int LastReturnValue()
        {
            return lastReturn;
        }

        public virtual string CtiErrorMessage()
        {
            return lastReturn == OK ? "" : lastError;
        }

        public virtual string ArrivedMessage()
        {
            return arrived;
        }

        public virtual string ArrivedMessageDesc()
        {
            return arrivedDesc;
        }

        public virtual void CtiSetLoglevel(short nlevel)
        {
        }

        /// <summary>
        /// Reads the loopback command port from ConfigFile ([Switch] Command Port) and listens on it
        /// (leaving the port read before, if another); from now on its commands reach this control.
        /// </summary>
        public virtual void ReloadConfig()
        {
            string port = ReadIni(ConfigFile).Where(s => s.Key == "Switch").SelectMany(s => s.Value)
                .Where(k => k.Key == "Command Port").Select(k => k.Value).FirstOrDefault();
            int n;
            if (!int.TryParse(port, out n))
            {
                return;
            }
            commandTarget = this;
            if (listener != null && ((IPEndPoint)listener.LocalEndpoint).Port != n)
            {
                listener.Stop();    // another port set: the switch moves to it
                listener = null;
            }
            if (listener == null)
            {
                try
                {
                    listener = new TcpListener(IPAddress.Loopback, n);
                    listener.Start();
                }
                catch (SocketException)
                {
                    listener = null;    // the port is taken (another desktop): no calls from outside
                    return;
                }
                new Thread(Listen) { IsBackground = true, Name = "SCall switch port " + n }.Start();
            }
        }

        #endregion

        #region Calls

        /// <summary>CtiAgentCallState(0): agent state, call count (2), then per call its id (10), state and number (15). Otherwise: the line state.</summary>
        public virtual string CtiAgentCallState(int nIndex)
        {
            Done();
            if (nIndex != 0)
            {
                return LineState().ToString();
            }
            return AgentState() + calls.Count.ToString("D2") + string.Concat(calls.Select(c => Pad(c.ID, 10) + c.State + Pad(c.Number, 15)));
        }

        /// <summary>W no call; X a consult in progress; else the state of the newest call neither held nor ringing; I ringing; L all held.</summary>
        private char LineState()
        {
            if (me == null)
            {
                return 'Z';
            }
            Call active = calls.LastOrDefault(c => c.State != 'L' && c.State != 'I');
            if (active != null)
            {
                return active.Consult && calls.Any(c => c.State == 'L') ? 'X' : active.State;
            }
            return calls.Count == 0 ? 'W' : calls.Any(c => c.State == 'I') ? 'I' : 'L';
        }

        public virtual int CtiMakeCall()
        {
            string number = (Device ?? "").Trim();
            int rc = CheckDestination(number);
            if (rc != OK)
            {
                Raise("Error MakeCall Arrived", lastError);
                return rc;
            }
            foreach (Call other in calls.Where(c => c.State == 'B' || c.State == 'C'))
            {
                other.State = 'L';
            }
            Call call = NewCall('E', number);
            Raise("Outgoing Call", "Outgoing Call to " + number);
            AnswerFarEnd(call);
            return Done();
        }

        public virtual int CtiConsultEx()
        {
            string number = (Destination ?? "").Trim();
            Call active = calls.LastOrDefault(c => c.State == 'B');
            int rc = active == null ? Fail(NoCall, "There is no connected call to consult from.") : CheckDestination(number);
            if (rc != OK)
            {
                return rc;
            }
            active.State = 'L';
            Call call = NewCall('E', number);
            call.Consult = true;
            Raise("Call Consulted", "Call Consulted: " + number);
            AnswerFarEnd(call);
            return Done();
        }

        /// <summary>The number dialled answers at once (no switch behind this stand-in to ring it).</summary>
        private void AnswerFarEnd(Call call)
        {
            Post(() =>
            {
                if (calls.Contains(call) && call.State == 'E')
                {
                    call.State = 'B';
                    call.Connected = true;
                    Deliver("Call Connected", "Call Connected: " + call.Number);
                }
            });
        }

        private int CheckDestination(string number)
        {
            if (me == null)
            {
                return Fail(NotLoggedIn, "Agent is not logged in.");
            }
            if (number == "" || number == myDevice || !number.All(ch => char.IsDigit(ch) || "*#+".IndexOf(ch) >= 0))
            {
                return Fail(BadDestination, "Invalid destination " + number + ".");
            }
            return calls.Count >= MaxCalls ? Fail(WrongState, "Too many calls.") : OK;
        }

        public virtual int CtiAnswer()
        {
            Call call = Find(CallID);
            if (call == null || call.State != 'I')
            {
                return Fail(NoCall, "There is no ringing call " + CallID + ".");
            }
            foreach (Call other in calls.Where(c => c.State == 'B' || c.State == 'C'))
            {
                other.State = 'L';
            }
            call.State = 'B';
            call.Connected = true;
            if (call.Split != "")
            {
                TallyOf(call.Split).Waits.Add((int)(DateTime.Now - call.Rang).TotalSeconds);
            }
            Raise("Call Connected", "Call Connected: " + call.Number);
            return Done();
        }

        public virtual int CtiDisconnect()
        {
            Call call = Find(CallID) ?? calls.LastOrDefault(c => c.State != 'L');
            if (call == null)
            {
                Raise("Disconnect Error Arrived", "There is no call to disconnect.");
                return Fail(NoCall, "There is no call to disconnect.");
            }
            Drop(call, "Call Disconnected");
            return Done();
        }

        /// <summary>Ends the call; with no call left after a connected one the agent goes into wrap-up, unless on break.</summary>
        private void Drop(Call call, string message)
        {
            calls.Remove(call);
            if (calls.Count == 0 && call.Connected && breakCode == 0)
            {
                wrapUp = true;
            }
            Raise(message, message + ": " + call.Number);
        }

        public virtual int CtiHold()
        {
            Call call = Find(CallID);
            if (call == null || (call.State != 'B' && call.State != 'C'))
            {
                return Fail(NoCall, "There is no connected call " + CallID + " to hold.");
            }
            call.State = 'L';
            Raise("Call Held", "Call Held: " + call.Number);
            return Done();
        }

        public virtual int CtiRetrieve()
        {
            Call call = Find(CallID);
            if (call == null || call.State != 'L')
            {
                return Fail(NoCall, "There is no held call " + CallID + ".");
            }
            foreach (Call other in calls.Where(c => c.State == 'B' || c.State == 'C'))
            {
                other.State = 'L';
            }
            call.State = 'B';
            Raise("Call Retrieved", "Call Retrieved: " + call.Number);
            return Done();
        }

        /// <summary>Drops the calls in progress and takes back the held call CallID.</summary>
        public virtual int CtiReconnect()
        {
            Call held = Find(CallID);
            if (held == null || held.State != 'L')
            {
                return Fail(NoCall, "There is no held call " + CallID + ".");
            }
            foreach (Call other in calls.Where(c => c != held && c.State != 'L' && c.State != 'I').ToList())
            {
                Drop(other, "Call Disconnected");
            }
            held.State = 'B';
            Raise("Call Retrieved", "Call Retrieved: " + held.Number);
            return Done();
        }

        /// <summary>Completes a consult transfer: the held call and the consult call leave the agent.</summary>
        public virtual int CtiTransfer()
        {
            Call consult = calls.LastOrDefault(c => c.Consult && c.State == 'B');
            Call held = calls.LastOrDefault(c => c.State == 'L');
            if (consult == null || held == null)
            {
                return Fail(WrongState, "There is no consult call to transfer to.");
            }
            calls.Remove(consult);
            Drop(held, "Call Transfer");
            return Done();
        }

        /// <summary>Single-step transfer of the connected call to GroupIDString (TrsMode 1 with a group) or to Destination.</summary>
        public virtual int CtiTransferEx()
        {
            Call call = calls.LastOrDefault(c => c.State == 'B' || c.State == 'C');
            string group = (GroupIDString ?? "").Trim();
            string to = TrsMode == 1 && group != "" ? group : (Destination ?? "").Trim();
            if (call == null)
            {
                return Fail(NoCall, "There is no connected call to transfer.");
            }
            if (TrsMode == 1 && group != "" ? SplitName(group.Substring(Math.Max(0, group.Length - 12))) == null : CheckDestination(to) != OK)
            {
                return Fail(BadDestination, "Invalid transfer destination " + to + ".");
            }
            Drop(call, "Call Transfer");
            return Done();
        }

        /// <summary>Joins the held call and the consult call, or (no consult) brings Destination into the connected call.</summary>
        public virtual int CtiConference()
        {
            Call consult = calls.LastOrDefault(c => c.Consult && c.State == 'B');
            Call held = calls.LastOrDefault(c => c.State == 'L');
            if (consult != null && held != null)
            {
                calls.Remove(consult);
                held.State = 'C';
                Raise("Call Conferenced", "Call Conferenced: " + held.Number + ", " + consult.Number);
                return Done();
            }
            Call call = calls.LastOrDefault(c => c.State == 'B');
            string number = (Destination ?? "").Trim();
            int rc = call == null ? Fail(NoCall, "There is no call to conference.") : CheckDestination(number);
            if (rc != OK)
            {
                return rc;
            }
            call.State = 'C';
            Raise("Call Conferenced", "Call Conferenced: " + call.Number + ", " + number);
            return Done();
        }

        public virtual int CtiEmergencyRecording(string sData)
        {
            Call call = calls.LastOrDefault(c => c.State == 'B' || c.State == 'C');
            if (me == null || call == null)
            {
                return Fail(NoCall, "There is no connected call to record.");
            }
            return Done();
        }

        /// <summary>The caller's data of the newest ringing or connected call (layout: see CallerInfo).</summary>
        public virtual string CtiWhoIsCaller()
        {
            Call call = calls.LastOrDefault(c => c.CallerInfo != "");
            if (call == null)
            {
                Fail(NoCall, "There is no caller information.");
                return "";
            }
            Done();
            return call.CallerInfo;
        }

        public virtual int CtiResetCallInfoList(int nIndex)
        {
            if (nIndex < 0 || nIndex >= calls.Count)
            {
                return Fail(NoCall, "There is no call " + nIndex + ".");
            }
            calls.RemoveAt(nIndex);
            return Done();
        }

        private Call NewCall(char state, string number)
        {
            Call call = new Call { ID = (++nextCallID).ToString("D10"), State = state, Number = number };
            calls.Add(call);
            callsSeen.Add(call.ID);
            return call;
        }

        private Tally TallyOf(string split)
        {
            Tally tally;
            if (!tallies.TryGetValue(split, out tally))
            {
                tallies[split] = tally = new Tally();
            }
            return tally;
        }

        private Call Find(string id)
        {
            return calls.FirstOrDefault(c => c.ID == (id ?? "").Trim());
        }

        /// <summary>
        /// A customer rings in: to a split (an ACD call, type 64, only while the agent is available and
        /// joined to it) or to the agent's extension (type 00). Builds IncomingExtInfo (192: the call id
        /// and number, then at 95 the ANI, dialled number and its name, 32 each) and the caller's data:
        /// customer id (24), number (32), grade (1), service code (8), call type (2), request and
        /// connect time (14 each), two delay fields (2 each), service type (1), reserved data (300, 16,
        /// 20, 50: the text given, -, -, the dialled name), group id (14: center and split code), end
        /// point (32), dialled number (32), original group id (14).
        /// </summary>
        private string Ring(string number, Dictionary<string, string> options)
        {
            string split = Option(options, "split"), dnis = Option(options, "dnis"), name = "", gid = "";
            if (me == null || dnd)
            {
                return "ERR " + (me == null ? "no agent logged in" : "do not disturb");
            }
            if (split != "")
            {
                if (SplitName(split) == null || !joined.ContainsKey(split))
                {
                    return "ERR agent not in split " + split;
                }
                if (AgentState() != 'W')
                {
                    return "ERR agent not available";
                }
                string[] f = Section("Splits").First(s => s.Key == split).Value.Split(',');
                name = f[0].Trim();
                dnis = dnis != "" ? dnis : f.Length > 1 ? f[1].Trim() : "";
                gid = Setting("Center") + split;
            }
            if (calls.Count >= MaxCalls)
            {
                return "ERR too many calls";
            }
            Call call = NewCall('I', number);
            call.Split = split;
            call.Rang = DateTime.Now;
            if (split != "")
            {
                TallyOf(split).Offered++;
            }
            string now = DateTime.Now.ToString("yyyyMMddHHmmss");
            call.CallerInfo = Pad(Option(options, "cust"), 24) + Pad(number, 32) + Pad(Option(options, "grade"), 1) + Pad("", 8)
                + (split != "" ? "64" : "00") + now + now + "0000" + "0" + Pad(Option(options, "data"), 300) + Pad("", 16) + Pad("", 20)
                + Pad(name, 50) + Pad(gid, 14) + Pad(myDevice, 32) + Pad(dnis, 32) + Pad(gid, 14);
            Post(() =>
            {
                if (!calls.Contains(call))
                {
                    return;
                }
                CallID = call.ID;
                IncomingExtInfo = Pad(call.ID + " " + number, 95) + Pad(number, 32) + Pad(dnis, 32) + Pad(name, 32) + " ";
                Deliver("Incoming Call", "Incoming Call from " + number);
            });
            Raise("Caller Info Arrived", "Caller Info Arrived: " + number);
            return "OK " + call.ID;
        }

        #endregion

        #region Messages, abandoned calls and callback requests

        /// <summary>The next message: DestinationMsg 00000 (to all) and its text in Message.</summary>
        public virtual int CtiReceiveMessage()
        {
            if (letters.Count == 0)
            {
                return Fail(NotFound, "There is no message.");
            }
            DestinationMsg = "00000";
            Message = letters.Dequeue();
            return Done();
        }

        public virtual int CtiAbandonedCount()
        {
            Done();
            return abandoned.Count;
        }

        public virtual int CtiCallbackCount()
        {
            Done();
            return callbacks.Count;
        }

        /// <summary>Message: count (2), then per call, newest first, its time (yyyyMMddHHmmssfff), customer id (24) and number (32).</summary>
        public virtual int CtiAbandonedList(int nCount)
        {
            Message = ListOf(abandoned, nCount);
            return Done();
        }

        public virtual int CtiCallbackList(int nCount)
        {
            Message = ListOf(callbacks, nCount);
            return Done();
        }

        /// <summary>Drops the abandoned call whose time is in OptionData (yyyyMMddHHmmss and the milliseconds, at least two digits).</summary>
        public virtual int CtiAbandonedDone()
        {
            return Complete(abandoned, "Abandoned Counts Arrived", "abandoned call");
        }

        public virtual int CtiCallbackDone()
        {
            return Complete(callbacks, "Callback Counts Arrived", "callback request");
        }

        private int Complete(List<Entry> list, string message, string what)
        {
            string key = (OptionData ?? "").Trim();
            Entry entry = list.FirstOrDefault(e => e.Time.ToString("yyyyMMddHHmmss") + e.Time.Millisecond.ToString("D2") == key
                || e.Time.ToString("yyyyMMddHHmmssfff") == key);
            if (entry == null)
            {
                return Fail(NotFound, "There is no " + what + " of " + key + ".");
            }
            list.Remove(entry);
            Raise(message, "ACC " + list.Count + " " + what + "(s)");
            return Done();
        }

        private static string ListOf(List<Entry> list, int nCount)
        {
            List<Entry> newest = list.OrderByDescending(e => e.Time).Take(Math.Max(0, Math.Min(nCount, 99))).ToList();
            return newest.Count.ToString("D2") + string.Concat(newest.Select(e => e.Time.ToString("yyyyMMddHHmmssfff") + Pad(e.CustID, 24) + Pad(e.Number, 32)));
        }

        #endregion

        #region The switch's command port

        private static void Listen()
        {
            while (true)
            {
                TcpClient client;
                try
                {
                    client = listener.AcceptTcpClient();
                }
                catch (Exception)
                {
                    return;
                }
                using (client)
                using (StreamReader reader = new StreamReader(client.GetStream(), Encoding.ASCII))
                using (StreamWriter writer = new StreamWriter(client.GetStream(), Encoding.ASCII) { AutoFlush = true, NewLine = "\n" })
                {
                    try
                    {
                        string line;
                        while ((line = reader.ReadLine()) != null)
                        {
                            string reply = null;
                            SCall target = commandTarget;
                            target.Run(() => reply = target.Command(line.Trim()));
                            writer.WriteLine(reply);
                        }
                    }
                    catch (IOException)
                    {
                    }
                }
            }
        }

        /// <summary>Carries out one command line and returns the reply.</summary>
        private string Command(string line)
        {
            int space = line.IndexOf(' ');
            string verb = (space < 0 ? line : line.Substring(0, space)).ToUpperInvariant();
            string rest = space < 0 ? "" : line.Substring(space + 1).Trim();
            Dictionary<string, string> options = new Dictionary<string, string>();
            int data = rest.IndexOf("data=", StringComparison.Ordinal);
            if (data >= 0)
            {
                options["data"] = rest.Substring(data + 5);
                rest = rest.Substring(0, data);
            }
            List<string> words = rest.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).ToList();
            foreach (string word in words.Where(w => w.Contains("=")).ToList())
            {
                options[word.Substring(0, word.IndexOf('='))] = word.Substring(word.IndexOf('=') + 1);
                words.Remove(word);
            }
            string number = words.FirstOrDefault() ?? "";
            switch (verb)
            {
                case "CALL":
                    return number == "" ? "ERR CALL needs the caller's number" : Ring(number, options);
                case "HANGUP":
                    Call call = calls.LastOrDefault(c => number == "" || c.Number == number);
                    if (call == null)
                    {
                        return "ERR no such call";
                    }
                    if (call.State == 'I')
                    {
                        if (call.Split != "")
                        {
                            TallyOf(call.Split).Abandoned++;
                        }
                        abandoned.Add(new Entry { Time = DateTime.Now, CustID = call.CallerInfo.Substring(0, 24).Trim(), Number = call.Number });
                        Raise("Abandoned Counts Arrived", "ACC " + abandoned.Count + " abandoned call(s)");
                    }
                    Drop(call, "Call Disconnected");
                    return "OK " + call.ID;
                case "ABANDON":
                case "CALLBACK":
                    if (number == "")
                    {
                        return "ERR " + verb + " needs the caller's number";
                    }
                    List<Entry> list = verb == "ABANDON" ? abandoned : callbacks;
                    DateTime time = DateTime.Now;
                    while (list.Any(e => e.Time == time))
                    {
                        time = time.AddMilliseconds(1);
                    }
                    list.Add(new Entry { Time = time, CustID = Option(options, "cust"), Number = number });
                    if (verb == "CALLBACK" && SplitName(Option(options, "split")) != null)
                    {
                        TallyOf(options["split"]).Callbacks++;
                    }
                    Raise(verb == "ABANDON" ? "Abandoned Counts Arrived" : "Callback Counts Arrived",
                        "ACC " + list.Count + (verb == "ABANDON" ? " abandoned call(s)" : " callback request(s)"));
                    return "OK " + list.Count;
                case "MESSAGE":
                    if (rest == "")
                    {
                        return "ERR MESSAGE needs a text";
                    }
                    letters.Enqueue(line.Substring(space + 1).Trim());
                    Raise("Letter Arrived", "Message arrived");
                    return "OK " + letters.Count;
                default:
                    return "ERR unknown command " + verb;
            }
        }

        #endregion

        #region Events and helpers

        /// <summary>Raises MessageArrive with these texts once the current request has returned.</summary>
        private void Raise(string message, string desc)
        {
            Post(() => Deliver(message, desc));
        }

        private void Deliver(string message, string desc)
        {
            arrived = message;
            arrivedDesc = desc;
            foreach (_DSCallEvents sink in Sinks<_DSCallEvents>())
            {
                sink.MessageArrive();
            }
        }

        /// <summary>Runs a command from the port on the control's thread and waits for it.</summary>
        private void Run(Action action)
        {
            if (Context != null)
            {
                Context.Send(_ => action(), null);
            }
            else
            {
                lock (this)
                {
                    action();
                }
            }
        }

        /// <summary>Whether the server address given is this machine (the stand-ins play the servers only here).</summary>
        internal static bool IsThisMachine(string host)
        {
            IPAddress address;
            try
            {
                return host.Equals("localhost", StringComparison.OrdinalIgnoreCase)
                    || (IPAddress.TryParse(host, out address) && (IPAddress.IsLoopback(address)
                        || Dns.GetHostAddresses(Dns.GetHostName()).Contains(address)));
            }
            catch (SocketException)
            {
                return false;
            }
        }

        private int Done()
        {
            lastReturn = OK;
            lastError = "";
            return OK;
        }

        private int Fail(int code, string text)
        {
            lastReturn = code;
            lastError = text;
            return code;
        }

        private string DeviceOf(Agent agent)
        {
            return agent == me ? myDevice : agent.Extension;
        }

        private char StateOf(Agent agent)
        {
            return agent == me ? AgentState() : agent.State;
        }

        private string SplitName(string code)
        {
            return Section("Splits").Where(s => s.Key == code).Select(s => s.Value.Split(',')[0].Trim()).FirstOrDefault();
        }

        private bool HasResultCodes(string code)
        {
            return Section("Result Codes").Any(c => c.Key == code);
        }

        private string Setting(string key)
        {
            return Section("Switch").Where(s => s.Key == key).Select(s => s.Value).FirstOrDefault() ?? "";
        }

        private List<KeyValuePair<string, string>> Section(string name)
        {
            return Section(data, name);
        }

        internal static List<KeyValuePair<string, string>> Section(Dictionary<string, List<KeyValuePair<string, string>>> ini, string name)
        {
            List<KeyValuePair<string, string>> lines;
            return ini.TryGetValue(name, out lines) ? lines : new List<KeyValuePair<string, string>>();
        }

        /// <summary>The agents of SCall.ini's [Agents] (read with ReadIni) by id, in the order written.</summary>
        internal static Dictionary<string, Agent> ReadAgents(Dictionary<string, List<KeyValuePair<string, string>>> ini)
        {
            Dictionary<string, Agent> agents = new Dictionary<string, Agent>();
            foreach (KeyValuePair<string, string> line in Section(ini, "Agents"))
            {
                string[] f = line.Value.Split(',');
                Agent agent = new Agent { ID = line.Key, Password = f[0].Trim(), Extension = f[1].Trim(), Name = f[2].Trim(),
                    Permissions = f[3].Trim(), Flags = f[4].Trim(), State = f[5].Trim()[0] };
                foreach (string split in f[6].Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    agent.Splits.Add(split.Split(':'));
                }
                agents[agent.ID] = agent;
            }
            return agents;
        }

        /// <summary>
        /// The count that starts a request of records of one size ("2" and two records); -1 when the
        /// length does not fit. An empty request counts 0.
        /// </summary>
        private static int CountOf(string request, int size, out int start)
        {
            request = request ?? "";
            for (start = 0; start <= 3 && start <= request.Length; start++)
            {
                int count = 0;
                if ((start == 0 || int.TryParse(request.Substring(0, start), out count)) && request.Length == start + size * count)
                {
                    return count;
                }
            }
            return -1;
        }

        private static string Option(Dictionary<string, string> options, string key)
        {
            string value;
            return options.TryGetValue(key, out value) ? value : "";
        }

        private static string Pad(string text, int width)
        {
            text = text ?? "";
            return text.Length > width ? text.Substring(0, width) : text.PadRight(width);
        }

        /// <summary>
        /// The sections of an INI file with their key=value lines in order (a key may repeat; ';'
        /// starts a comment). The path may be written with backslashes and in another case than on disk.
        /// </summary>
        internal static Dictionary<string, List<KeyValuePair<string, string>>> ReadIni(string path)
        {
            Dictionary<string, List<KeyValuePair<string, string>>> sections = new Dictionary<string, List<KeyValuePair<string, string>>>();
            path = (path ?? "").Replace('\\', Path.DirectorySeparatorChar);
            if (!File.Exists(path) && Directory.Exists(Path.GetDirectoryName(path)))
            {
                path = Directory.GetFiles(Path.GetDirectoryName(path))
                    .FirstOrDefault(f => string.Equals(Path.GetFileName(f), Path.GetFileName(path), StringComparison.OrdinalIgnoreCase)) ?? path;
            }
            if (!File.Exists(path))
            {
                return sections;
            }
            List<KeyValuePair<string, string>> current = null;
            foreach (string raw in File.ReadAllLines(path))
            {
                string line = raw.Trim();
                if (line.StartsWith("[") && line.EndsWith("]"))
                {
                    current = new List<KeyValuePair<string, string>>();
                    sections[line.Substring(1, line.Length - 2)] = current;
                }
                else if (current != null && line.Contains("=") && !line.StartsWith(";"))
                {
                    current.Add(new KeyValuePair<string, string>(line.Substring(0, line.IndexOf('=')).Trim(), line.Substring(line.IndexOf('=') + 1).Trim()));
                }
            }
            return sections;
        }

        #endregion
    }
}
