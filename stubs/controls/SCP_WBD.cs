// Stand-in for the SCP_WBD ActiveX control (wallboard client, CLSID C23CE03B-...), which the agent
// desktop hosts through AxSCP_WBD to fetch the wallboard statistics from the CTI server's wallboard
// port (30001). The server is not rebuilt: this class plays it for the splits of its one agent,
// from what the SCall stand-in of this process (the switch) has seen since it was made: per split
// the ACD calls offered (CALL ... split=), answered and how long each rang, abandoned (hung up while
// ringing), callback requests (CALLBACK ... split=), and the calls ringing now; the staff of a split
// are its agents in SCall.ini with the states given there, the agent logged in here with its own
// state. The agent's own figures: its state is read each time the figures go out, its calls are
// counted by kind (ACD, non-ACD, outgoing, transferred out) from its MessageArrive events.
// strReturnValue(row, item) answers, for the items sent with SaveDataProcess, the split in row
// `row` of the agent's splits (in the order the agent joined them) or the agent's own item; 0 for
// a figure nothing here feeds (agent requests, transfers, overflow), "-1" for an item it does not
// know or not sent. Every [Server] Interval seconds of SCP_WBD.ini beside this assembly (and at once
// after Connect and MGroupCHG) DataReceive is raised; ServerMessage is raised with a text when a
// call ringing in one of the agent's splits has waited longer than [Server] Wait Alert seconds.
// Events are raised on the thread that created the control (its SynchronizationContext).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;
using SCALLLib;
using SCP_WBDLib;

namespace ControlStandIns
{
    [Guid("C23CE03B-E8F1-4A46-91A9-524DE9C0FCDC")]
    [ClassInterface(ClassInterfaceType.None)]
    public class SCP_WBD : ConnectionPoints, _DSCP_WBD
    {
        private const int ConnectRefused = 10061, NotConnected = 10057;

        protected string ServerIP = "";
        protected int ServerPort;
        protected string AgentID = "";
        /// <summary>Statistic item index by wallboard position, as SaveDataProcess set them.</summary>
        protected readonly Dictionary<int, int> Items = new Dictionary<int, int>();

        private readonly Dictionary<string, List<KeyValuePair<string, string>>> settings, switchData;
        private readonly Dictionary<string, SCall.Agent> agents;
        private readonly List<string> rows = new List<string>();
        private readonly Queue<string> messages = new Queue<string>();
        private readonly HashSet<string> alerted = new HashSet<string>();   // splits whose wait alert went out
        private readonly int port, interval, serviceLevel, waitAlert;
        private Timer timer;
        private bool connected;
        private SCall cti;              // the SCall stand-in the agent is logged in through
        private int ctiCookie;
        private readonly Own own = new Own();

        /// <summary>The figures of the agent logged in here.</summary>
        private class Own
        {
            public char State = 'Z';
            public int Reason;
            public char Ringing, Talking;   // the kind of the call ringing, of the call talked on: A ACD, N non-ACD in, O out; 0 none
            public int Answered, Unanswered, TransferOut, NonAcdIn, NonAcdOut;
            public int AcdTalk, NonAcdInTalk, NonAcdOutTalk, Idle, WrapTime, BreakTime, Wraps, StateTime;
        }

        public SCP_WBD() : base(typeof(_DSCP_WBDEvents))
        {
            string folder = Path.GetDirectoryName(typeof(SCP_WBD).Assembly.Location);
            settings = SCall.ReadIni(Path.Combine(folder, "SCP_WBD.ini"));
            switchData = SCall.ReadIni(Path.Combine(folder, "SCall.ini"));
            agents = SCall.ReadAgents(switchData);
            port = Number(Setting("Server", "Port"), 30001);
            interval = Math.Max(1, Number(Setting("Server", "Interval"), 5));
            serviceLevel = Number(Setting("Server", "Service Level"), 20);
            waitAlert = Number(Setting("Server", "Wait Alert"), 60);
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

        /// <summary>0 when the address set is this machine and the port is the wallboard port; else the socket error.</summary>
        public virtual int Connect()
        {
            if (!SCall.IsThisMachine((ServerIP ?? "").Trim()) || ServerPort != port)
            {
                return ConnectRefused;
            }
            if (!connected)
            {
                connected = true;
                Hook();
                Rows();
                timer = new Timer(_ => Post(Send), null, interval * 1000, interval * 1000);
            }
            Post(Send);
            return 0;
        }

        public virtual int Disconnect()
        {
            if (!connected)
            {
                return NotConnected;
            }
            connected = false;
            timer.Dispose();
            timer = null;
            Unhook();
            return 0;
        }

        public virtual void SetAgtID(string lpszAgtID)
        {
            AgentID = (lpszAgtID ?? "").Trim();
        }

        /// <summary>The agent's extension: nothing here needs it.</summary>
        public virtual void SetAgtTel(string lpszAgtTel)
        {
        }

        public virtual int GetMsgDef(int lDataIndex)
        {
            return 0;
        }

        /// <summary>The oldest message not read yet, "" when there is none.</summary>
        public virtual string ServerMessage()
        {
            return messages.Count > 0 ? messages.Dequeue() : "";
        }

        public virtual void SaveDataProcess(int lDataIndex, int lValue)
        {
            Items[lDataIndex] = lValue;
        }

        public virtual string strReturnValue(short nGroup, int lDataIndex)
        {
            if (!connected || !Items.Where(i => i.Key < DataCount).Any(i => i.Value == lDataIndex))
            {
                return "-1";
            }
            string value = OwnValue(lDataIndex);
            if (value != null)
            {
                return value;
            }
            if (nGroup < 0 || nGroup >= rows.Count)
            {
                return "-1";
            }
            return SplitValue(rows[nGroup], lDataIndex);
        }

        /// <summary>The agent's splits have changed: the rows are read again and the figures sent at once.</summary>
        public virtual void MGroupCHG(string strGroupIndex)
        {
            if (connected)
            {
                Rows();
                Post(Send);
            }
        }

        public virtual void AboutBox()
        {
        }

        #region The splits (what the SCall stand-in has counted)

        private void Send()
        {
            if (!connected)
            {
                return;
            }
            Account();
            OnDataReceive();
            foreach (string code in rows)
            {
                int longest = Longest(code);
                if (longest > waitAlert && alerted.Add(code))
                {
                    messages.Enqueue(SplitName(code) + ": " + Ringing(code).Count() + " call(s) waiting, longest " + Time(longest));
                    OnServerMessage();
                }
                else if (longest <= waitAlert)
                {
                    alerted.Remove(code);
                }
            }
        }

        /// <summary>The ACD calls ringing now in the split.</summary>
        private IEnumerable<SCall.Call> Ringing(string code)
        {
            return cti == null ? Enumerable.Empty<SCall.Call>() : cti.calls.Where(c => c.State == 'I' && c.Split == code);
        }

        /// <summary>Seconds the call ringing longest in the split has waited.</summary>
        private int Longest(string code)
        {
            return Ringing(code).Select(c => (int)(DateTime.Now - c.Rang).TotalSeconds).DefaultIfEmpty(0).Max();
        }

        private string SplitValue(string code, int item)
        {
            SCall.Tally tally;
            if (cti == null || !cti.tallies.TryGetValue(code, out tally))
            {
                tally = new SCall.Tally();
            }
            int answered = tally.Waits.Count;
            List<SCall.Agent> staff = agents.Values.Where(a => a.Splits.Any(s => s[0] == code)).ToList();
            List<char> states = staff.Select(a => a.ID == AgentID ? own.State : a.State).ToList();
            switch (item)
            {
                case 41: return Count(tally.Offered);
                case 46: return Count(tally.Callbacks);
                case 43: return Count(answered);
                case 45: return Count(tally.Abandoned);
                case 78: case 76: case 77: case 200: case 80: return "0";   // agent requests, transfers, overflow: nothing here makes them
                case 47: return Count(states.Count);
                case 48: return Count(states.Count(s => s != 'Z'));
                case 49: return Count(states.Count(s => s == 'W'));
                case 50: return Count(states.Count(s => s == 'B'));
                case 51: return Count(states.Count(s => s == 'S'));
                case 52: return Count(states.Count(s => s == 'P'));
                case 42: return Count(Ringing(code).Count());
                case 56: return Time(Longest(code));
                case 54: return Time(answered > 0 ? tally.Waits.Sum() / answered : 0);
                case 44: return Count(tally.Offered > 0 ? answered * 100 / tally.Offered : 0);
                case 58: return Count(answered > 0 ? tally.Waits.Count(w => w <= serviceLevel) * 100 / answered : 0);
            }
            if (item >= 66 && item <= 73)
            {
                // SCall.ini gives no break reason: only the agent logged in here is counted by its reason
                return Count(staff.Any(a => a.ID == AgentID) && own.State == 'P' && own.Reason == item - 65 ? 1 : 0);
            }
            return "-1";
        }

        /// <summary>The agent's own item, null when the item is not one of the agent's.</summary>
        private string OwnValue(int item)
        {
            switch (item)
            {
                case 3: return Count(own.Answered);
                case 24: return Count(own.Unanswered);
                case 7: return "0";   // transferred in: no call of the SCall stand-in is one
                case 8: return Count(own.TransferOut);
                case 13: return Time(own.AcdTalk);
                case 26: return Time(own.Answered > 0 ? own.AcdTalk / own.Answered : 0);
                case 5: return Count(own.NonAcdIn);
                case 14: return Time(own.NonAcdInTalk);
                case 6: return Count(own.NonAcdOut);
                case 15: return Time(own.NonAcdOutTalk);
                case 11: return Time(own.StateTime);
                case 25: return Time(own.AcdTalk + own.NonAcdInTalk + own.NonAcdOutTalk);
                case 12: return Time(own.Idle);
                case 16: return Time(own.WrapTime);
                case 17: return Time(own.BreakTime);
                case 18:
                    int calls = own.Answered + own.NonAcdIn + own.NonAcdOut;
                    return Time(calls > 0 ? (own.AcdTalk + own.NonAcdInTalk + own.NonAcdOutTalk) / calls : 0);
                case 19: return Time(own.Wraps > 0 ? own.WrapTime / own.Wraps : 0);
            }
            return null;
        }

        #endregion

        #region The agent logged in here (the SCall stand-in)

        /// <summary>Finds the SCall stand-in the agent logged in through and listens to its events.</summary>
        private void Hook()
        {
            cti = SCall.commandTarget;
            if (cti == null)
            {
                return;
            }
            IConnectionPoint point;
            Guid iid = typeof(_DSCallEvents).GUID;
            cti.FindConnectionPoint(ref iid, out point);
            point.Advise(new Sink(this), out ctiCookie);
            own.State = cti.AgentState();
            own.Reason = cti.breakCode;
            lastAccount = DateTime.Now;
        }

        private void Unhook()
        {
            if (cti != null)
            {
                IConnectionPoint point;
                Guid iid = typeof(_DSCallEvents).GUID;
                cti.FindConnectionPoint(ref iid, out point);
                point.Unadvise(ctiCookie);
                cti = null;
            }
        }

        /// <summary>The rows: the splits the agent has joined, in order; with none joined through the CTI control, the agent's splits in SCall.ini.</summary>
        private void Rows()
        {
            rows.Clear();
            if (cti != null && cti.joined.Count > 0)
            {
                rows.AddRange(cti.joined.Keys);
                return;
            }
            SCall.Agent agent;
            if (agents.TryGetValue(AgentID, out agent))
            {
                rows.AddRange(agent.Splits.Select(s => s[0]));
            }
        }

        private DateTime lastAccount = DateTime.Now;

        /// <summary>Adds the time since the last look to the state the agent was in, then takes the state now.</summary>
        private void Account()
        {
            if (cti == null)
            {
                return;
            }
            int seconds = (int)(DateTime.Now - lastAccount).TotalSeconds;
            lastAccount = lastAccount.AddSeconds(seconds);
            switch (own.State)
            {
                case 'W': own.Idle += seconds; break;
                case 'S': own.WrapTime += seconds; break;
                case 'P': own.BreakTime += seconds; break;
                case 'B':
                    if (own.Talking == 'O') own.NonAcdOutTalk += seconds;
                    else if (own.Talking == 'A') own.AcdTalk += seconds;
                    else if (own.Talking == 'N') own.NonAcdInTalk += seconds;
                    break;
            }
            char state = cti.AgentState();
            own.StateTime = state == own.State ? own.StateTime + seconds : 0;
            if (state == 'S' && own.State != 'S')
            {
                own.Wraps++;
            }
            if (state != 'B')
            {
                own.Talking = '\0';
            }
            own.State = state;
            own.Reason = cti.breakCode;
        }

        /// <summary>
        /// Counts the agent's calls from the events the CTI control raises, each by its kind: the call
        /// type in the caller's data of the call ringing, as the desktop reads it (64, 68, 75, 77 ACD).
        /// </summary>
        private void Arrived(string message)
        {
            Account();
            switch (message)
            {
                case "Incoming Call":
                    SCall.Call call = cti.calls.LastOrDefault(c => c.State == 'I');
                    string type = call != null && call.CallerInfo.Length >= 67 ? call.CallerInfo.Substring(65, 2) : "";
                    own.Ringing = new[] { "64", "68", "75", "77" }.Contains(type) ? 'A' : 'N';
                    break;
                case "Outgoing Call":
                    own.NonAcdOut++;
                    own.Talking = 'O';
                    break;
                case "Call Connected":
                    if (own.Ringing != '\0')
                    {
                        if (own.Ringing == 'A') own.Answered++;
                        else own.NonAcdIn++;
                        own.Talking = own.Ringing;
                    }
                    own.Ringing = '\0';
                    break;
                case "Call Transfer":
                    own.TransferOut++;
                    break;
                case "Call Disconnected":
                    if (own.Ringing == 'A')
                    {
                        own.Unanswered++;
                    }
                    own.Ringing = '\0';
                    break;
            }
        }

        /// <summary>Receives MessageArrive of the SCall stand-in.</summary>
        [ClassInterface(ClassInterfaceType.None)]
        private class Sink : _DSCallEvents
        {
            private readonly SCP_WBD owner;

            public Sink(SCP_WBD owner)
            {
                this.owner = owner;
            }

            public void MessageArrive()
            {
                try
                {
                    owner.Arrived(owner.cti.ArrivedMessage());
                }
                catch (Exception)
                {
                }
            }
        }

        #endregion

        #region Helpers

        private string SplitName(string code)
        {
            string line = SCall.Section(switchData, "Splits").Where(s => s.Key == code).Select(s => s.Value).FirstOrDefault();
            return line == null ? code : line.Split(',')[0].Trim();
        }

        private string Setting(string section, string key)
        {
            return SCall.Section(settings, section).Where(k => k.Key == key).Select(k => k.Value).FirstOrDefault() ?? "";
        }

        private static string Count(int n)
        {
            return n.ToString(CultureInfo.InvariantCulture);
        }

        private static string Time(int seconds)
        {
            return string.Format("{0:00}:{1:00}:{2:00}", seconds / 3600, seconds / 60 % 60, seconds % 60);
        }

        private static int Number(string text, int otherwise)
        {
            int n;
            return int.TryParse((text ?? "").Trim(), out n) ? n : otherwise;
        }

        #endregion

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
    }
}
