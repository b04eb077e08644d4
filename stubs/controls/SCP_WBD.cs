// Stand-in for the SCP_WBD ActiveX control (wallboard client, CLSID C23CE03B-...), which the agent
// desktop hosts through AxSCP_WBD to fetch the wallboard statistics from the CTI server's wallboard
// port (30001). The server is not rebuilt: this class plays it for the splits of its one agent.
// It runs the call centre from SCP_WBD.ini beside this assembly (calls offered per hour, talk,
// wrap-up and patience times, staff of each split; splits, agents and break reasons come from
// SCall.ini) one second at a time, from [Server] Hours before the control was made and then with
// the clock: callers queue, agents answer, wrap up and take breaks, callers who wait too long hang
// up or overflow. The agent's own figures come from the agent logged in through the SCall
// stand-in of this process: its state is read each time the figures go out, its calls are counted
// from its MessageArrive events. strReturnValue(row, item) answers, for the items sent with
// SaveDataProcess, the split in row `row` of the agent's splits (in the order the agent joined
// them) or the agent's own item; "-1" where there is no value. Every [Server] Interval seconds
// (and at once after Connect and MGroupCHG) DataReceive is raised; ServerMessage is raised with a
// text when a caller in one of the agent's splits has waited longer than [Server] Wait Alert
// seconds. Events are raised on the thread that created the control (its SynchronizationContext).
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
        protected string AgentTel = "";
        protected string GroupIndex = "";
        /// <summary>Statistic item index by wallboard position, as SaveDataProcess set them.</summary>
        protected readonly Dictionary<int, int> Items = new Dictionary<int, int>();

        private readonly Dictionary<string, List<KeyValuePair<string, string>>> settings, switchData;
        private readonly Dictionary<string, SCall.Agent> agents;
        private readonly Random random;
        private readonly Dictionary<string, Split> splits = new Dictionary<string, Split>();
        private readonly List<string> rows = new List<string>();
        private readonly Queue<string> messages = new Queue<string>();
        private readonly Dictionary<string, string> breakReasons = new Dictionary<string, string>();   // label -> reason
        private readonly int port, interval, serviceLevel, waitAlert;
        private DateTime simulated;
        private Timer timer;
        private bool connected;
        private SCall cti;              // the SCall stand-in the agent is logged in through
        private int ctiCookie;
        private readonly Own own = new Own();

        /// <summary>A split of the call centre: its queue, its staff and what it counted today.</summary>
        private class Split
        {
            public string Code;
            public double Rate, Talk, Wrap, Patience, BreakShare, CallbackShare, RequestShare, TransferShare, Overflow;
            public string OverflowTo;
            public readonly List<Caller> Queue = new List<Caller>();
            public readonly List<Staff> Agents = new List<Staff>();
            public int Offered, Answered, Abandoned, Callbacks, Requested, AnsweredTransfer, AbandonedTransfer,
                OverflowIn, OverflowOut, InService, WaitTotal;
            public bool Alerted;
        }

        /// <summary>A caller waiting in a queue: seconds waited, seconds he will wait before hanging up.</summary>
        private class Caller
        {
            public int Wait, Patience;
        }

        /// <summary>An agent of a split: logged out (Z), available (W), on a call (B), wrap-up (S), break (P).</summary>
        private class Staff
        {
            public string ID;
            public char State;
            public int Until;            // seconds left in the call, wrap-up or break; 0 for a break with no end
            public int Reason;
            public bool Fixed;           // keeps the state SCall.ini gives (break, logged out)
        }

        /// <summary>The figures of the agent logged in here.</summary>
        private class Own
        {
            public char State = 'Z';
            public int Reason;
            public bool Ringing, Outgoing, Incoming;
            public int Answered, Unanswered, TransferIn, TransferOut, NonAcdIn, NonAcdOut;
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
            random = new Random(Number(Setting("Server", "Seed"), 1));
            foreach (KeyValuePair<string, string> line in SCall.Section(switchData, "Breaks"))
            {
                breakReasons[line.Value.Split(',')[0].Trim()] = line.Key;
            }
            foreach (KeyValuePair<string, string> line in SCall.Section(settings, "Traffic"))
            {
                string[] f = line.Value.Split(',').Select(s => s.Trim()).ToArray();
                Split split = new Split
                {
                    Code = line.Key, Rate = Real(f, 0), Talk = Real(f, 1), Wrap = Real(f, 2), Patience = Real(f, 3),
                    BreakShare = Real(f, 5) / 100, CallbackShare = Real(f, 6) / 100, RequestShare = Real(f, 7) / 100,
                    TransferShare = Real(f, 8) / 100, Overflow = Real(f, 9), OverflowTo = f.Length > 10 ? f[10] : ""
                };
                for (int i = 0; i < (int)Real(f, 4); i++)
                {
                    split.Agents.Add(new Staff { ID = split.Code + "#" + (i + 1), State = 'W' });
                }
                splits[split.Code] = split;
            }
            foreach (SCall.Agent agent in agents.Values)
            {
                foreach (string[] member in agent.Splits)
                {
                    Split split;
                    if (splits.TryGetValue(member[0], out split))
                    {
                        split.Agents.Add(new Staff { ID = agent.ID, State = agent.State, Fixed = agent.State != 'W', Reason = agent.State == 'P' ? 1 : 0 });
                    }
                }
            }
            // the day so far: the centre has been open Hours hours when the control starts
            simulated = DateTime.Now.AddHours(-Real(new[] { Setting("Server", "Hours") }, 0));
            Advance();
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
                timer = new Timer(_ => Post(Tick), null, interval * 1000, interval * 1000);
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

        public virtual void SetAgtTel(string lpszAgtTel)
        {
            AgentTel = lpszAgtTel;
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
            Split split;
            if (nGroup < 0 || nGroup >= rows.Count || !splits.TryGetValue(rows[nGroup], out split))
            {
                return "-1";
            }
            return SplitValue(split, lDataIndex);
        }

        /// <summary>The agent's splits have changed: the rows are read again and the figures sent at once.</summary>
        public virtual void MGroupCHG(string strGroupIndex)
        {
            GroupIndex = strGroupIndex;
            if (connected)
            {
                Rows();
                Post(Send);
            }
        }

        public virtual void AboutBox()
        {
        }

        #region The call centre

        private void Tick()
        {
            if (!connected)
            {
                return;
            }
            Advance();
            Send();
        }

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
                Split split;
                if (!splits.TryGetValue(code, out split))
                {
                    continue;
                }
                int longest = Longest(split);
                if (longest > waitAlert && !split.Alerted)
                {
                    split.Alerted = true;
                    messages.Enqueue(SplitName(code) + ": " + split.Queue.Count + " call(s) waiting, longest " + Time(longest));
                    OnServerMessage();
                }
                else if (longest <= waitAlert)
                {
                    split.Alerted = false;
                }
            }
        }

        /// <summary>Runs the centre one second at a time up to now.</summary>
        private void Advance()
        {
            DateTime now = DateTime.Now;
            while (simulated.AddSeconds(1) <= now)
            {
                simulated = simulated.AddSeconds(1);
                foreach (Split split in splits.Values)
                {
                    Second(split);
                }
            }
        }

        private void Second(Split split)
        {
            foreach (Caller caller in split.Queue)
            {
                caller.Wait++;
            }
            // callers who waited past their patience hang up; past the overflow time they go on
            for (int i = split.Queue.Count - 1; i >= 0; i--)
            {
                Split next;
                if (split.Overflow > 0 && split.Queue[i].Wait >= split.Overflow && splits.TryGetValue(split.OverflowTo, out next))
                {
                    split.OverflowOut++;
                    next.OverflowIn++;
                    next.Offered++;
                    next.Queue.Add(split.Queue[i]);
                    split.Queue.RemoveAt(i);
                }
                else if (split.Queue[i].Wait >= split.Queue[i].Patience)
                {
                    split.Abandoned++;
                    if (random.NextDouble() < split.TransferShare)
                    {
                        split.AbandonedTransfer++;
                    }
                    if (random.NextDouble() < split.CallbackShare)
                    {
                        split.Callbacks++;
                    }
                    split.Queue.RemoveAt(i);
                }
            }
            if (random.NextDouble() < split.Rate / 3600)
            {
                split.Offered++;
                if (random.NextDouble() < split.RequestShare)
                {
                    split.Requested++;
                }
                split.Queue.Add(new Caller { Patience = Duration(split.Patience) });
            }
            foreach (Staff agent in split.Agents)
            {
                if (agent.Fixed || agent.ID == AgentID || agent.Until == 0 || --agent.Until > 0)
                {
                    continue;
                }
                if (agent.State == 'B')
                {
                    agent.State = 'S';
                    agent.Until = Duration(split.Wrap);
                }
                else if (agent.State == 'S' && random.NextDouble() < split.BreakShare)
                {
                    agent.State = 'P';
                    agent.Reason = 1 + random.Next(Math.Max(1, breakReasons.Count));
                    agent.Until = Duration(600);
                }
                else
                {
                    agent.State = 'W';
                    agent.Reason = 0;
                }
            }
            // the longest waiting caller goes to an available agent
            foreach (Staff agent in split.Agents.Where(a => a.State == 'W' && a.ID != AgentID && !a.Fixed))
            {
                if (split.Queue.Count == 0)
                {
                    break;
                }
                Caller first = split.Queue.OrderByDescending(c => c.Wait).First();
                int wait = first.Wait;
                split.Queue.Remove(first);
                split.Answered++;
                split.WaitTotal += wait;
                if (wait <= serviceLevel)
                {
                    split.InService++;
                }
                if (random.NextDouble() < split.TransferShare)
                {
                    split.AnsweredTransfer++;
                }
                agent.State = 'B';
                agent.Until = Duration(split.Talk);
            }
        }

        private static int Longest(Split split)
        {
            return split.Queue.Count > 0 ? split.Queue.Max(c => c.Wait) : 0;
        }

        private int Duration(double mean)
        {
            return Math.Max(1, (int)(-Math.Log(1 - random.NextDouble()) * mean));
        }

        private string SplitValue(Split split, int item)
        {
            List<char> states = split.Agents.Select(a => a.ID == AgentID ? own.State : a.State).ToList();
            switch (item)
            {
                case 41: return Count(split.Offered);
                case 78: return Count(split.Requested);
                case 46: return Count(split.Callbacks);
                case 43: return Count(split.Answered);
                case 45: return Count(split.Abandoned);
                case 76: return Count(split.AnsweredTransfer);
                case 77: return Count(split.AbandonedTransfer);
                case 200: return Count(split.OverflowIn);
                case 80: return Count(split.OverflowOut);
                case 47: return Count(split.Agents.Count);
                case 48: return Count(states.Count(s => s != 'Z'));
                case 49: return Count(states.Count(s => s == 'W'));
                case 50: return Count(states.Count(s => s == 'B'));
                case 51: return Count(states.Count(s => s == 'S'));
                case 52: return Count(states.Count(s => s == 'P'));
                case 42: return Count(split.Queue.Count);
                case 56: return Time(Longest(split));
                case 54: return Time(split.Answered > 0 ? split.WaitTotal / split.Answered : 0);
                case 44: return Count(split.Offered > 0 ? split.Answered * 100 / split.Offered : 0);
                case 58: return Count(split.Answered > 0 ? split.InService * 100 / split.Answered : 0);
            }
            if (item >= 66 && item <= 73)
            {
                int reason = item - 65;
                return Count(split.Agents.Count(a => a.ID == AgentID ? own.State == 'P' && own.Reason == reason : a.State == 'P' && a.Reason == reason));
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
                case 7: return Count(own.TransferIn);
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
                    if (own.Outgoing) own.NonAcdOutTalk += seconds;
                    else if (own.Incoming) own.AcdTalk += seconds;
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
                own.Outgoing = own.Incoming = false;
            }
            own.State = state;
            own.Reason = cti.breakCode;
        }

        /// <summary>Counts the agent's calls from the events the CTI control raises.</summary>
        private void Arrived(string message)
        {
            Account();
            switch (message)
            {
                case "Incoming Call":
                    own.Ringing = true;
                    break;
                case "Outgoing Call":
                    own.NonAcdOut++;
                    own.Outgoing = true;
                    break;
                case "Call Connected":
                    if (own.Ringing)
                    {
                        own.Answered++;
                        own.Incoming = true;
                    }
                    own.Ringing = false;
                    break;
                case "Call Transfer":
                    own.TransferOut++;
                    break;
                case "Call Disconnected":
                    if (own.Ringing)
                    {
                        own.Unanswered++;
                    }
                    own.Ringing = false;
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

        private static double Real(string[] fields, int index)
        {
            double d;
            return index < fields.Length && double.TryParse(fields[index], NumberStyles.Float, CultureInfo.InvariantCulture, out d) ? d : 0;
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

        protected void OnDisConnectServer(int lErrorCode, string strECode)
        {
            foreach (_DSCP_WBDEvents sink in Sinks<_DSCP_WBDEvents>())
            {
                sink.DisConnectServer(lErrorCode, strECode);
            }
        }
    }
}
