/*
 * Serves a request endpoint that reads or writes contact-center system parameters and answers with
 * a hand-built JSON string or a plain message. Page_Load picks read or write from the "tp" value.
 * Reads dispatch on "key" to one of three sources: the IVR overflow row in SMC_AGENT_GROUP_INFO,
 * the non-trunk route row in SMC_LINE_INFO, or a keyword row in SMC_INI. Writes first ask
 * IsExistParam whether the row exists, then update it or, for the non-trunk route only, insert it.
 * After an update to SMC_INI or the overflow row, the change is also sent over a socket as a
 * fixed-width packet.
 */
using System ;
using System.Web;
using System.Data.SqlClient;
using System.Text ;
using System.Configuration  ;
using WFM70.Lib;


namespace WFM70.Conductor
{
	/// <summary>
	/// Page whose whole output is the string written in Page_Load; it relies on the base page for
	/// ConnectString, CurCenter, ServerIP and AdminID.
	/// </summary>
	public class axICR_Info : WFM70.Conductor.ConBasePage
	{
		private void Page_Load(object sender, System.EventArgs e)
		{
            // A missing "tp" becomes an empty string, so any value other than "u", including none,
            // takes the read branch.
            string RqstType = Request["tp"] != null ? Request["tp"] : "";
            string paramstr = "";

            if (RqstType == "u")
            {
                paramstr = SaveSysParamInfo();
            }
            else
            {
                paramstr = RetriveSysParamInfo();
            }

			// The buffer is cleared first so only the parameter string reaches the client, and
			// Response.End stops the page from rendering anything after it.
			Response.Clear();			
			Response.Write(paramstr);			
			Response.End();
		}
		protected override void OnInit(EventArgs e)
		{
			//
			// CODEGEN: 이 호출은 ASP.NET Web Form 디자이너에 필요합니다.
			//
			InitializeComponent();
			// InitializeComponent hooks Page_Load to the Load event; without this call Page_Load
			// would never run.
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

        /// <summary>
        /// Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
        /// becomes O''Neil; null becomes an empty string.
        /// </summary>
        private static string SqlText(string Value)
        {
            return (Value == null) ? "" : Value.Replace("'", "''");
        }

        private string RetriveSysParamInfo()
        {
            string retQrystr = "";
            // The keyword picks the source. Two keys have their own tables, and every other key,
            // including an empty one, is looked up by keyword in SMC_INI.
            string genKey = Request["key"] != null ? Request["key"] : "";

            if (genKey.Equals("IVROVERFLOW"))
            {
                retQrystr = GetIVROverflowInfo();
            }
            else if (genKey.Equals("NON_TRK_ROUTE"))
            {
                retQrystr = GetNonTrunkRoute();
            }
            else
            {
                retQrystr = GetNormSysParameter(genKey);
            }

            return retQrystr;
        }

        private string GetIVROverflowInfo()
        {
            string useType = "00000";  // 통합 오버플로우 그룹
            string connStr = ConnectString;
            string centerID = CurCenter;

            // For wait state 'G' the target is area code, primary and second group IDs joined with
            // semicolons; for any other state it is the destination phone number.
            string qryStr = @"
SELECT USE_CHK USECHK, WAIT_MAX_QUEUE_TIME, WAIT_STATE,
  CASE 
   WHEN WAIT_STATE='G' THEN WAIT_AREA_CODE+';'+WAIT_PRIMARY_GID+';'+WAIT_SECOND_GID
   ELSE WAIT_DEST_TEL END TARGET, TABLE_ID
FROM SMC_AGENT_GROUP_INFO
WHERE CENTER_ID = '{0}' AND SECOND_GID = '{1}' ";

            qryStr = String.Format(qryStr, centerID, useType);

            StringBuilder retJSon = new StringBuilder();
            retJSon.Append("{");
            // The slots start empty, so when no row matches, the JSON still has every field, each
            // with an empty value.
            string[] cols = { "", "", "", "", "", "" };

            using (SqlDataReader reader = WfmDbHelper.WfmExecuteReader(connStr, qryStr))
            {
                // Only the first matching row is read.
                if (reader.Read())
                {
                    cols[0] = reader["TARGET"].ToString();
                    cols[1] = reader["WAIT_STATE"].ToString();
                    // For a group target, the semicolon-joined code is passed to
                    // GroupCach.GetLastGroupName to get the description; otherwise the description
                    // is the target itself.
                    cols[2] = (cols[1] == "G") ? GroupCach.GetLastGroupName(centerID, cols[0]) : cols[0];
                    cols[3] = reader["USECHK"].ToString();
                    cols[4] = reader["TABLE_ID"].ToString();
                    cols[5] = reader["WAIT_MAX_QUEUE_TIME"].ToString();
                }
            }

            retJSon.Append("\"key\" : \"IVROVERFLOW\",");
            retJSon.Append("\"use\" : \"" + cols[3] + "\",");
            retJSon.Append("\"oftp\" : \"" + cols[1] + "\",");
            // The client form uses colons as separators, so the stored semicolons are swapped,
            // e.g. A;B;C is sent as A:B:C.
            retJSon.Append("\"oftrg\" : \"" + cols[0].Replace(";", ":") + "\",");
            retJSon.Append("\"desc\" : \"" + cols[2] + "\",");
            retJSon.Append("\"priority\" : \"" + cols[4] + "\",");
            retJSon.Append("\"val\" : \"" + cols[5] + "\"");
            retJSon.Append("}");

            return retJSon.ToString();
        }

        /// <summary>
        /// Reads one SMC_INI row for the current center and keyword. It returns "{}" when none
        /// matches, or key, val, desc and use, plus a code field for DEFAULTGROUP.
        /// </summary>
        private string GetNormSysParameter (string Keyword)
        {
            string connStr = ConnectString;
            string centerID = CurCenter;

            string qryStr =
                  "SELECT SECTION, USECHK, VALUE, REMARK FROM SMC_INI WHERE CENTER_ID = '" + centerID +
                  "' AND KEYWORD = '" + SqlText(Keyword) + "' ";
            StringBuilder retJSon = new StringBuilder();
            retJSon.Append("{");

            using (SqlDataReader reader = WfmDbHelper.WfmExecuteReader(connStr, qryStr))
            {
                string remark = "";
                string retval = "";
                if (reader.Read())
                {
                    remark = reader["REMARK"].ToString();
                    retval = reader["VALUE"].ToString();

                    if (Keyword.Equals("AUTOANSWER"))  // 20061024, sec ==> ms
                    {
                        // The stored value is in milliseconds and the client shows seconds, e.g.
                        // 5000 is returned as 5. A non-numeric stored value makes Double.Parse
                        // throw, and nothing here catches it.
                        double sval = (Double.Parse(retval) / 1000);
                        retval = sval.ToString();
                    }

                    retJSon.Append("\"key\" : \"" + Keyword + "\",");
                    retJSon.Append("\"val\" : \"" + retval + "\",");

                    if (Keyword.Equals("DEFAULTGROUP"))
                    {
                        // DEFAULTGROUP stores its group code in REMARK with colons. It is turned
                        // into semicolons for the name lookup, and that semicolon form is also
                        // what "code" returns.
                        remark = remark.Replace(":", ";");
                        retJSon.Append("\"desc\" : \"" + GroupCach.GetLastGroupName(centerID, remark) + "\",");
                        retJSon.Append("\"code\" : \"" + remark + "\",");
                    }
                    else
                    {
                        retJSon.Append("\"desc\" : \"" + remark + "\",");
                    }
                    retJSon.Append("\"use\" : \"" + reader["USECHK"].ToString() + "\"");
                }
            }
            retJSon.Append("}");
            return retJSon.ToString();
        }

        /// <summary>
        /// Returns whether the target row exists by a COUNT query. For NON_TRK_ROUTE the count
        /// covers any trunk row with TEL_NO '9999', whatever its PBX_NO or center.
        /// </summary>
        private Boolean IsExistParam(string Conn, string Center, string Key, string Reserv)
        {
            string qryStr = "";

            if (Key.Equals("IVROVERFLOW"))
            {
                qryStr = "SELECT COUNT(SECOND_GID) CNT FROM SMC_AGENT_GROUP_INFO WHERE " +
                    "CENTER_ID = '" + Center + "' AND SECOND_GID = '00000' ";
            }
            else if (Key.Equals("NON_TRK_ROUTE"))
            {
                qryStr = "SELECT COUNT(*) CNT FROM SMC_LINE_INFO WHERE USE_TYPE = 'TRK' AND TEL_NO = '9999' ";
            }
            else
            {
                qryStr = "SELECT COUNT(KEYWORD) CNT FROM SMC_INI WHERE CENTER_ID = '" + Center + 
                         "' AND KEYWORD = '" + SqlText(Key) + "' ";
            }

            // COUNT yields an int, so the scalar is unboxed straight to int.
            int retVal = (int)WfmDbHelper.WfmExecuteScalar(Conn, qryStr);
            return (retVal > 0);
        }

        /// <summary>
        /// Returns "SUCC", a JSON summary of the saved values, or an exception message; the update
        /// helpers catch database errors and return the message as the response.
        /// </summary>
        private string SaveSysParamInfo()
        {
            string retJSon = "SUCC";
            string centerID = CurCenter;
            string connStr = ConnectString;
            string candidatekey = Request["key"] != null ? Request["key"] : "";
            string reservation = Request["node"] != null ? Request["node"] : "";

            if (IsExistParam(connStr, centerID, candidatekey, reservation))  // exist ==> Update
            {
                if (candidatekey.Equals("IVROVERFLOW"))
                {
                    retJSon = UpdateIVROfGrp(connStr, centerID);
                }
                else if (candidatekey.Equals("NON_TRK_ROUTE"))
                {
                    retJSon = UpdateNonTrunkRoute(connStr);
                }
                else
                {
                    retJSon = UpdateSysParam(connStr, centerID, candidatekey);
                }
            }
            else  // # exist ==> Insert
            {
                if (candidatekey.Equals("NON_TRK_ROUTE"))
                {
                    retJSon = InsertNonTrunkRoute(connStr, centerID);
                }
            }

            return retJSon;
        }

        /// <summary>
        /// Updates one SMC_INI keyword, logs the change, sends it over the socket, then builds the
        /// reply JSON from the request values rather than re-reading the row.
        /// </summary>
        private string UpdateSysParam(string Conn, string Center, string Key)
        {
            string retJSon = "SUCC";
            string keyword = Key;
            string candidateuse = Request["use"] != null ? Request["use"] : "";
            string candidateval = Request["val"] != null ? Request["val"] : "";
            string defgroupcode = Request["gid"] != null ? Request["gid"] : "";
            string candidateremark = Request["desc"] != null ? Request["desc"] : "";
            string sysIP = Request["sysip"] != null ? Request["sysip"] : "";


            if (keyword == "DEFAULTGROUP")
            {
                // The stored value is the center ID followed by the group code without colons, and
                // the colon form is kept in REMARK, e.g. center C1 with gid A:B:C stores value
                // C1ABC and remark A:B:C.
                candidateval = Center + defgroupcode.Replace(":", "");
                candidateremark = defgroupcode;
            }
            else if (keyword == "EMERGENCYRECORD")
            {
                candidateval = sysIP;
            }
            else if (keyword.IndexOf("BREAKTYPE") != -1)
            {
                // Any keyword containing BREAKTYPE stores the rest of the keyword as its value,
                // e.g. BREAKTYPE3 stores 3.
                candidateval = keyword.Replace("BREAKTYPE", "");
            }

            string qryStr = @"
UPDATE SMC_INI SET USECHK = '{0}', VALUE = '{1}', REMARK = '{2}'
WHERE CENTER_ID = '{3}' AND KEYWORD = '{4}' ";

            double numval;

            string updateval = candidateval;

            if (keyword.Equals("AUTOANSWER"))  // 20061024, sec ==> ms
            {
                // Seconds from the form are stored as milliseconds, e.g. 5 becomes 5000. This
                // parse sits before the try block, so a non-numeric value throws out of the method
                // instead of becoming the reply.
                numval = Double.Parse(candidateval) * 1000;
                updateval = numval.ToString();
            }

            // Every value from the request goes through SqlText. Center comes from the base page
            // and is inserted as is.
            qryStr = String.Format(qryStr, SqlText(candidateuse), SqlText(updateval),
                SqlText(candidateremark), Center, SqlText(keyword));

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, qryStr);

                string conlogcontents = String.Format("System Wide Parameters - Keyword [{0}]", keyword);
                // CommLib.SendLog returns a query, which is run here to record the change under
                // AdminID.
                qryStr = CommLib.SendLog(AdminID, 3, conlogcontents);
                WfmDbHelper.WfmExecuteNonQuery(Conn, qryStr);

                // The socket send gets updateval, which is in milliseconds for AUTOANSWER. Its
                // "SUCC" result is replaced by the JSON built below.
                retJSon = SendPacket (keyword, candidateuse, updateval); // SOCK Send

                string timeunit = "";
                // Only these keywords get a "sec" suffix; the reply shows the value the user
                // entered, not the millisecond form.
                if (keyword.Equals("AGTLEVELRATE") || 
                    keyword.Equals("INOUTIDLETIME")||
                    keyword.Equals("AUTOANSWER"))
                {
                    timeunit = "sec";
                }

                if (keyword.Equals("DEFAULTGROUP"))
                {
                    defgroupcode = defgroupcode.Replace(":", ";");
                    candidateval = GroupCach.GetLastGroupName(Center, defgroupcode);
                }
                candidateuse = (candidateuse == "Y") ? "avail" : "unavail";
                retJSon = "{";
                // With no time unit, the val field still ends in the space between the
                // placeholders, e.g. "abc " rather than "abc". Value and description are
                // HTML-encoded.
                retJSon += String.Format("\"val\":\"{0} {2}\",\"use\":\"{1}\",\"desc\":\"{3}\"",
                    HttpUtility.HtmlEncode(candidateval), candidateuse, timeunit, HttpUtility.HtmlEncode(candidateremark)); 
                retJSon += "}";
            }
            catch (Exception ex)
            {
                retJSon = ex.Message;
            }

            return retJSon;
        }

        /// <summary>
        /// Updates the overflow row of SMC_AGENT_GROUP_INFO for the current center and sends the
        /// new settings to the server. Use is always forced to "Y".
        /// </summary>
        private string UpdateIVROfGrp(string Conn, string Center)
        {
            string retJSon = "SUCC";
            string candidateofttp = Request["oftp"] != null ? Request["oftp"] : "";
            string candidateuse = "Y";
            string candidatepri = Request["priority"] != null ? Request["priority"] : "";
            string candidatetimeout = Request["val"] != null ? Request["val"] : "";
            string candidatetargetdesc = Request["oftrg"] != null ? Request["oftrg"] : "";
            // The "::" default splits into three empty tokens, so a missing gid still fills all
            // three group columns.
            string candidatetarget = Request["gid"] != null ? Request["gid"] : "::";
            string waitarea = "";
            
            if (candidateofttp == "G")
            {
                // The gid must contain at least two colons. With fewer, trgtokens[1] or
                // trgtokens[2] is out of range and throws before the try block.
                String[] trgtokens = candidatetarget.Split(':');
                waitarea = String.Format("WAIT_AREA_CODE = '{0}', WAIT_PRIMARY_GID = '{1}', WAIT_SECOND_GID = '{2}',",
                    SqlText(trgtokens[0]), SqlText(trgtokens[1]), SqlText(trgtokens[2]));

                // The packet needs the group code with no separators, e.g. 02:1234:5678 becomes
                // 0212345678.
                candidatetarget = String.Join("", trgtokens);
            }
            else
            {                
                // A non-group target stores the phone number taken from "oftrg" and leaves the
                // group columns unchanged.
                waitarea = String.Format("WAIT_DEST_TEL = '{0}',", SqlText(candidatetargetdesc));

                candidatetarget = candidatetargetdesc;
            }

            string qryStr = @"
UPDATE SMC_AGENT_GROUP_INFO 
  SET WAIT_CENTER_ID = '{0}', {1} 
  WAIT_MAX_QUEUE_TIME = '{2}', WAIT_STATE = '{3}', TABLE_ID = '{4}', USE_CHK = '{5}'
WHERE CENTER_ID = '{0}' AND SECOND_GID = '00000' ";

            // waitarea is already a finished SQL fragment ending in a comma, so it drops in ahead
            // of WAIT_MAX_QUEUE_TIME.
            qryStr = String.Format(qryStr, 
                Center, waitarea, SqlText(candidatetimeout), SqlText(candidateofttp),
                SqlText(candidatepri), candidateuse);

            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, qryStr);

                retJSon = SendIVROfPacket(Center, candidateofttp, candidatetarget, 
                    candidateuse, candidatetimeout, candidatepri);

                // These only change display text: priority "I" reads as a greeting message and
                // anything else as a queue message; type "G" shows as [S] and any other as [T].
                candidatepri = (candidatepri == "I") ? "Greeting Msg." : "Queue Msg.";
                candidateofttp = (candidateofttp == "G") ? "S" : "T";
                retJSon = "{";
                retJSon += String.Format("\"oftrg\":\"[{0}] {1}\",\"qtm\":\"{2} sec\",\"priority\":\"{3}\"",
                                candidateofttp, candidatetargetdesc, candidatetimeout, candidatepri); 
                retJSon += "}";
            }
            catch(Exception ex)
            {
                retJSon = ex.Message;
            }

            return retJSon;
        }


        /// <summary>
        /// Builds a packet of a 15-wide type field, a 15-wide keyword field, the one-flag use value
        /// and a 10-wide value field, then sends it to ServerIP. It always returns "SUCC".
        /// </summary>
        private string SendPacket(string Key, string UseChk, string Val)
        {
            string retJSon = "SUCC";

            string centerID = CurCenter;
            string candidateval = Val;
            string candidatekey = Key;

            // packet 생성 
            S_PACKET sndPkt = new S_PACKET("ICR", "0", " ", "S", "00000", " ");
            string keysocktype = "ICDINFO";

            // BREAKTYPE keys use the BREAKINFO type and EMERGENCYRECORD uses IPADDRESS; all other
            // keywords use ICDINFO.
            if (candidatekey.IndexOf("BREAKTYPE") != -1)  // Breaktype
            {
                keysocktype = "BREAKINFO";
            }
            else if (candidatekey.Equals("EMERGENCYRECORD"))
            {
                keysocktype = "IPADDRESS";
            }

            sndPkt.Data = SockLib.GetStringStream(keysocktype, 15) +  // 15자리 packet type
                          SockLib.GetStringStream(candidatekey, 15) +
                          UseChk +
                          SockLib.GetStringStream(candidateval, 10);

            // The "SVR_IN_PORT" app setting is passed to SendAndClose as its third argument.
            string maxBufSize = System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"];

            // 전송
            SockLib.SendAndClose(ServerIP, sndPkt, maxBufSize);

            return retJSon;
        }

        /// <summary>
        /// Builds the overflow-group packet and sends it to ServerIP. It returns "PARAM_ERROR"
        /// without sending when a group target is shorter than 12 characters, and "SUCC" otherwise.
        /// </summary>
        private string SendIVROfPacket(string Center, string OfType, string OfTarget,
            string UseChk, string MaxTime, string Priority)
        {
            string retJSon = "SUCC";

            string centerID = Center;
            string candidatemaxtime = MaxTime;
            string candidateuse = UseChk;
            string candidatepri = Priority;
            string candidateofttp = OfType;
            string candidatetarget = OfTarget;
            string candidatedesc = "";

            // Both target layouts start with the center ID and end with the type letter. A group
            // target fills the first slot and a phone number fills the 32-wide slot, with the
            // unused slot filled by spaces. PadRight never shortens, so a longer number pushes
            // every later field along.
            if (candidateofttp == "G")
            {
                if (candidatetarget.Length < 12)
                {
                    return "PARAM_ERROR";
                }
                candidatetarget = String.Format("{0}{1}{2}{3}",
                    centerID, candidatetarget, candidatedesc.PadRight(32, ' '), candidateofttp);
            }
            else
            {                
                candidatetarget = String.Format("{0}{1}{2}{3}", 
                    centerID, candidatedesc.PadRight(12, ' '), candidatetarget.PadRight(32, ' '),
                    candidateofttp);
            }

            // packet 생성 
            S_PACKET sndPkt = new S_PACKET("MCG", "0", " ", "S", "00000", " ");

            // The fields are placed at fixed positions, so changing the width of any piece moves
            // everything after it.
            sndPkt.Data = 
                "M00000000000000" +
                SockLib.GetStringStream("IVR Group", 30) +
                candidateuse +                 
                "I" +
                candidatepri +
                "000000" + candidatetarget +
                "S00000000" + 
                candidatedesc.PadRight(250, ' ') +  // 유지보수 phone 사용안함
                "0000000" + 
                candidatemaxtime.PadLeft(4, '0') +
                "00000000N0000";                 // 검색코드

            string maxBufSize = System.Configuration.ConfigurationSettings.AppSettings["SVR_IN_PORT"];

            // 전송
            SockLib.SendAndClose(ServerIP, sndPkt, maxBufSize);

            return retJSon;
        }


        //# 20061018, Non Trunk control 
        private string GetNonTrunkRoute()
        {
            string connStr = ConnectString;
            string centerID = CurCenter;

            string reservation = Request["node"] != null ? Request["node"] : ""; 
            
            // Device state 'A' is reported as use "Y", and any other state as "N".
            string qryStr = @"
SELECT CASE DEVICE_STATE WHEN 'A' THEN 'Y' ELSE 'N' END USECHK,
 TEL_NO, PBX_NO, TRUNK_ROUTING_TYPE
FROM SMC_LINE_INFO
WHERE USE_TYPE = 'TRK' AND TEL_NO = '9999' AND PBX_NO = '{0}' ";

            qryStr = String.Format(qryStr, SqlText(reservation));

            StringBuilder retJSon = new StringBuilder();
            retJSon.Append("{");

            string trkroutetype = "";
            string candidateuse = "";
            string nodekey = "";

            using (SqlDataReader reader = WfmDbHelper.WfmExecuteReader(connStr, qryStr))
            {
                if (reader.Read())
                {
                    trkroutetype = reader["TRUNK_ROUTING_TYPE"].ToString();
                    candidateuse = reader["USECHK"].ToString();
                    nodekey = reader["PBX_NO"].ToString();

                }                
            }

            retJSon.Append("\"key\" : \"NON_TRK_ROUTE\",");
            retJSon.Append("\"use\" : \"" + candidateuse + "\",");
            retJSon.Append("\"node\" : \"" + nodekey + "\",");
            // The raw rule string is returned as rrule, and its readable form is returned as desc.
            retJSon.Append("\"desc\" : \"" + ReturnRouteRule(trkroutetype) + "\",");
            retJSon.Append("\"val\" : \"\",");
            retJSon.Append("\"rrule\" : \"" + trkroutetype + "\"");
            retJSon.Append("}"); 

            return retJSon.ToString();
        }


        /// <summary>
        /// Inserts the route row with parameterized values, empty SYS_NO and AREA_CODE, and the
        /// current center ID.
        /// </summary>
        private string InsertNonTrunkRoute(string Conn, string Center)
        {
            string retJSon = "SUCC";
            string candidateuse = Request["use"] != null ? Request["use"] : "";
            string device_state = "";  // A, X
            string candidatenode = Request["node"] != null ? Request["node"] : ""; 
            string candidaterule = Request["rrule"] != null ? Request["rrule"] : ""; 

            // Use "Y" maps to device state A; any other value, including none, maps to X.
            device_state = (candidateuse == "Y") ? "A" : "X";

            string qryStr = @"
INSERT INTO SMC_LINE_INFO (USE_TYPE, TEL_NO, 
 DEVICE_STATE, PBX_NO, SYS_NO, CENTER_ID, TRUNK_ROUTING_TYPE, AREA_CODE) 
VALUES ('TRK', '9999', @use, @pbxno, '', @center, @routetype, '') ";

            SqlParameter[] parameters = 
            {
                 new SqlParameter("@use", device_state),
                 new SqlParameter("@pbxno", candidatenode),
                 new SqlParameter("@center", Center),
                 new SqlParameter("@routetype", candidaterule)
            };
                      
            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, qryStr, parameters);

                candidateuse = (candidateuse == "Y") ? "avail" : "unavail";
                retJSon = "{";
                retJSon += String.Format("\"use\":\"{0}\",\"node\":\"{1}\",\"desc\":\"{2}\",\"rrule\":\"{3}\",\"val\":\"\""    ,
                    candidateuse, candidatenode, ReturnRouteRule(candidaterule), candidaterule); 
                retJSon += "}";
            }
            catch(Exception ex)
            {
                retJSon = ex.Message;
            }

            return retJSon;
        }


        /// <summary>
        /// The row is found by its previous node "pnode" and can be moved to a new PBX_NO in the
        /// same statement. A pnode that matches no row updates nothing, and the same success JSON
        /// is still returned.
        /// </summary>
        private string UpdateNonTrunkRoute(string Conn)
        {
            string retJSon = "SUCC";
            string device_state = "";  // A, X
            string candidateuse = Request["use"] != null ? Request["use"] : "";
            string candidatenode = Request["node"] != null ? Request["node"] : ""; 
            string candidateprenode = Request["pnode"] != null ? Request["pnode"] : ""; 
            string candidaterule = Request["rrule"] != null ? Request["rrule"] : ""; 

            device_state = (candidateuse == "Y") ? "A" : "X";

            string qryStr = @"
UPDATE SMC_LINE_INFO SET TRUNK_ROUTING_TYPE = @routetype, DEVICE_STATE = @use, PBX_NO = @node
WHERE USE_TYPE = 'TRK' AND TEL_NO = '9999' AND PBX_NO = @prenode ";

            SqlParameter[] parameters = 
            {
                 new SqlParameter("@prenode", candidateprenode),
                 new SqlParameter("@use", device_state),
                 new SqlParameter("@node", candidatenode),
                 new SqlParameter("@routetype", candidaterule)
            };
                      
            try
            {
                WfmDbHelper.WfmExecuteNonQuery(Conn, qryStr, parameters);

                candidateuse = (candidateuse == "Y") ? "avail" : "unavail";
                retJSon = "{";
                retJSon += String.Format("\"use\":\"{0}\",\"node\":\"{1}\",\"desc\":\"{2}\",\"rrule\":\"{3}\",\"val\":\"\"",
                    candidateuse, candidatenode, ReturnRouteRule(candidaterule), candidaterule); 
                retJSon += "}";
            }
            catch(Exception ex)
            {
                retJSon = ex.Message;
            }

            return retJSon;
        }


        /// <summary>
        /// Turns a rule string into readable steps: dashes are dropped, I, D and A become IVR, DID
        /// and CLI, and other characters pass through. For example I-D-A gives "IVR -&gt; DID -&gt;
        /// CLI", and IX gives "IVR -&gt; X".
        /// </summary>
        private string ReturnRouteRule(string RouteValue)
        {
            string ruleVal = RouteValue.Replace("-", "");

            int len = ruleVal.Length;

            // An empty or all-dash rule gives an empty description instead of calling Join on no
            // tokens.
            if (len == 0)
            {
                return "";
            }

            string[] tokens = new string[len];
            string token = "";
            for (int i = 0; i < len; i++)
            {
                token = ruleVal[i].ToString();
                switch(ruleVal[i])
                {
                    case 'I' :
                        token = "IVR";
                        break;
                    case 'D' :
                        token = "DID";
                        break;
                    case 'A' :
                        token = "CLI";
                        break;
                }
                tokens[i] = token;
            }

            return String.Join(" -> ", tokens);
        }
	}
}
