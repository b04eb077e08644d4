/*
 * Handles small command requests for the ACD side. Page_Load reads cls, gid, an, cmd and prm from
 * the request, hands them to one builder method, and writes that method's result string as the
 * whole response. The builders pack fixed-width fields into the data of an S_PACKET. DoPacketWork
 * sends it one way through SockLib.SendAndClose, while GetPacketWorkResult sends it and parses the
 * reply. Both take the address from ServerIP and the port from the SVR_IN_PORT app setting.
 */
using System;
using System.Web;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;


namespace WFM70.Conductor
{
    /// <summary>
    /// AxPacketWork에 대한 요약 설명입니다.
    /// </summary>
    public class AxPacketWork : ConBasePage
    {
        private void Page_Load(object sender, System.EventArgs e)
        {
            // 여기에 사용자 코드를 배치하여 페이지를 초기화합니다.
            string cls = Request["cls"] != null ? Request["cls"] : "";
            string gid = Request["gid"] != null ? Request["gid"] : "";
            string agt = Request["an"] != null ? Request["an"] : "";
            string cmd = Request["cmd"] != null ? Request["cmd"] : "";
            string prm = Request["prm"] != null ? Request["prm"] : "";
            // Starts as "SUCC", so an unknown or empty cls still answers "SUCC" without sending
            // anything.
            string rs = "SUCC";

            switch (cls)
            {
                case "bd":
                    // Blending Agent
                    rs = DoBlendingAgent(agt, gid);
                    break;

                case "rs":
                    // Clear Agent Skill
                    rs = DoClearAgent(agt);
                    break;

                // "cc" runs the same packet build and send as "bd".
                case "cc":
                    // Config Check
                    rs = DoBlendingAgent(agt, gid);
                    break;

                case "po":
                    // Phone Only Agent Action - I: Inbound call, O: Outbound call, W: Wrap-up Time
                    rs = CmdPclessAgtAct(agt, cmd, prm);
                    break;
            }

            // Clear drops any buffered page output so the client gets only the result string, and
            // End then stops the rest of the page pipeline.
            Response.Clear();
            Response.Write(rs);
            Response.End();
        }

        #region Web Form 디자이너에서 생성한 코드
        override protected void OnInit(EventArgs e)
        {
            //
            // CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
            //
            InitializeComponent();
            base.OnInit(e);
        }

        /// <summary>
        /// 디자이너 지원에 필요한 메서드입니다.
        /// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
        /// </summary>
        private void InitializeComponent()
        {
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion


        private string DoPacketWork(string clss, string data, string reserv)
        {
            // cls: "ACC", "MCB", data: telno(for ACC), gid(":" separated)+agtid(for MCB), reserv: " "
            string rs = "SUCC";

            string dsvrip = ServerIP;
            // The port stays a string here, while GetPacketWorkResult converts the same setting to
            // an int.
            string sport = System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"];

            S_PACKET sp = new S_PACKET(clss, "0", " ", "S", "00000", reserv);
            sp.Data = data;
            // Only the send outcome is reported: "Error" when SendAndClose returns false,
            // otherwise "SUCC". No reply is read.
            if (!SockLib.SendAndClose(dsvrip, sp, sport))
            {
                rs = "Error";
            }

            return rs;
        }

        private string DoClearAgent(string AgtTel)
        {
            string rs = "OK";

            // An empty agent value is rejected before any packet is built; Page_Load always passes
            // a non-null string.
            if (AgtTel.Length == 0)
            {
                return "Error";
            }

            // GetStringStream is called with width 8, the same width DoBlendingAgent uses for the
            // agent field.
            AgtTel = SockLib.GetStringStream(AgtTel, 8);

            // Clear Agent Skill
            rs = DoPacketWork("ACC", AgtTel, " ");

            return rs;
        }

        private string DoBlendingAgent(string agent, string gid)
        {
            // Login and member confirm
            string rs = "OK";
            // gid is ';'-separated and needs at least three parts; e.g. "01;10000;20000" passes,
            // "01;10000" returns "Error", and extra parts are ignored.
            string[] arrGid = gid.Split(';');
            if (arrGid.Length < 3)
            {
                return "Error";
            }

            string center = CurCenter;
            // Field order is center, the three gid parts, a fixed literal, then the agent; each
            // variable field goes through GetStringStream with its own width (2, 2, 5, 5, 8).
            string sData = SockLib.GetStringStream(center, 2) +
                SockLib.GetStringStream(arrGid[0], 2) +
                SockLib.GetStringStream(arrGid[1], 5) +
                SockLib.GetStringStream(arrGid[2], 5) + "************01" +
                SockLib.GetStringStream(agent, 8);
            rs = DoPacketWork("MCB", sData, " ");

            return rs;
        }

        private string CmdPclessAgtAct(string AgtID, string CmdType, string Param)
        {
            string rs = "SUCC";
            string cls = "";
            string prm = "";

            // Here the agent value is ':'-separated and needs at least two parts; the first two
            // become the two 8-wide fields at the end of the data.
            string[] arrParam = AgtID.Split(':');
            if (arrParam.Length < 2)
            {
                return "WRONG_PARAMETER";
            }

            switch (CmdType)
            {
                case "I":   // Inbound Call
                    cls = "PLI";
                    break;
                case "O":   // Outbound Call
                    cls = "PLO";
                    break;
                case "W":   // Wrap-up Time
                    cls = "PLB";
                    // Wrap-up sends the fixed three-character "O  " and ignores prm from the
                    // request.
                    prm = "O  ";
                    break;
                default:    // Ready or NotReady
                    cls = "PLB";
                    // PadRight only widens, so a Param longer than three characters is sent in
                    // full and shifts the fields after it.
                    prm = Param.PadRight(3, ' ');
                    break;
            }

            // For "I" and "O" prm stays empty, so the data starts with "1   "; e.g. AgtID
            // "1234:A01" with cmd "O" gives "1   1234    A01     " (4+8+8 = 20 chars).
            string sData = prm + "1   " + arrParam[0].PadRight(8, ' ') +
                arrParam[1].PadRight(8, ' ');

            // Only inbound waits for the server's answer; the other commands return as soon as the
            // send finishes.
            if (cls == "PLI")
            {
                // Response return requested
                rs = this.GetPacketWorkResult(cls, sData, "00000");
            }
            else
            {
                rs = this.DoPacketWork(cls, sData, "00000");
            }

            return rs;
        }

        private string GetPacketWorkResult(string clss, string data, string reserv)
        {
            // cls: "PLI", data: telno+agtid(for PLI), reserv: "00000"
            string rs = "SUCC";

            string dsvrip = ServerIP;
            // sTi receives the SVR_IN_PORT setting and 18828, and its result is the int port
            // passed to SendAndGet.
            int nport = WFM70.Lib.WfmLib.sTi(System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"], 18828);

            S_PACKET sp = new S_PACKET(clss, "0", " ", "S", "00000", reserv);
            sp.Data = data;
            // A null reply is treated as a failed connection and produces the fixed message below.
            string sData = SockLib.SendAndGet(sp.PacketStream, dsvrip, nport);
            if (sData != null)
            {
                // Telno(16) + AgentID(8) + Create Mode(2) + StaffNo(7) + AgentName(20) 
                // + Phone Command(2) = AttrLen(55) + Reserv(5) + Result(3)
                // + Inbound Requset Time(17) + Berfore Outbound(1) +  No Better Resource(1)
                // + Default Wrap-up Time(3)
                // = 74
                if (sData.Length > 73)
                {
                    // Reads five characters at offset 64; when they are not "11111", the text from
                    // index 74 on becomes the result. A reply of exactly 74 characters therefore
                    // yields an empty string, and a reply of 73 or fewer leaves "SUCC".
                    string sState = sData.Substring(64, 5);
                    if (sState != "11111")
                    {
                        // Phone Command -> Inbound: 1
                        rs = sData.Substring(74);
                    }
                }
            }
            else
            {
                rs = "Fail to connect to the ACD Server. Please check if the ACD Server is running.";
            }

            return rs;
        }

    }
}
