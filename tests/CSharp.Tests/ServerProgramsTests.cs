extern alias p005;
extern alias p006;
extern alias p010;
extern alias p011;

using System;
using System.Data.Odbc;
using System.Diagnostics;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using Xunit;

/// <summary>
/// The server programs' own table code (005 ClearMem, 010 Get_CAMPAIGN_ACT_WA, 006 ProcessEverySec)
/// on tables allocated here, laid out as in shared memory: an 8-byte header whose int at offset 4 is
/// the used count, then the records. 010's message lines on the tables of 010_part/sql/iods.sql in the
/// test database ACDTEST, through unixODBC; 011's commands, run as a program, on table files written
/// here (iods-KEY.shm in a folder of their own, IODS_SHM_DIR).
/// </summary>
public unsafe class ServerProgramsTests
{
    const int Slot = 192, ActSize = 8 + 300 * Slot;

    static sbyte* Alloc(int size)
    {
        var p = (sbyte*)Marshal.AllocHGlobal(size);
        for (int i = 0; i < size; i++) p[i] = 0;
        return p;
    }

    static sbyte* Str(string s) => (sbyte*)Marshal.StringToHGlobalAnsi(s);

    static void Put(sbyte* at, string s)
    {
        for (int i = 0; i < s.Length; i++) at[i] = (sbyte)s[i];
        at[s.Length] = 0;
    }

    /// <summary>
    /// Finds a keyed slot, appends an unknown key after the used ones (count + 1), and returns null
    /// once 299 slots are used or when the table is unmapped; a count past 300 is clamped to 300.
    /// </summary>
    static void CheckCampaignTable(Action<IntPtr> setTable, Func<IntPtr, IntPtr, IntPtr> get)
    {
        sbyte* wa = Alloc(ActSize);
        int* used = (int*)(wa + 4);
        try
        {
            setTable(IntPtr.Zero);
            Assert.Equal(IntPtr.Zero, get((IntPtr)Str("C01"), (IntPtr)Str("CP001")));
            setTable((IntPtr)wa);

            Assert.Equal((IntPtr)(wa + 8), get((IntPtr)Str("C01"), (IntPtr)Str("CP001")));
            Assert.Equal(1, *used);
            Put(wa + 8 + 8, "C01"); Put(wa + 8 + 51, "CP001");
            Assert.Equal((IntPtr)(wa + 8 + Slot), get((IntPtr)Str("C01"), (IntPtr)Str("CP002")));
            Assert.Equal(2, *used);
            Put(wa + 8 + Slot + 8, "C01"); Put(wa + 8 + Slot + 51, "CP002");

            Assert.Equal((IntPtr)(wa + 8), get((IntPtr)Str("C01"), (IntPtr)Str("CP001")));
            Assert.Equal((IntPtr)(wa + 8 + Slot), get((IntPtr)Str("C01"), (IntPtr)Str("CP002")));
            Assert.Equal((IntPtr)(wa + 8 + 2 * Slot), get((IntPtr)Str("C02"), (IntPtr)Str("CP001")));
            Assert.Equal(3, *used);

            *used = 299;
            Assert.Equal(IntPtr.Zero, get((IntPtr)Str("C09"), (IntPtr)Str("CP009")));
            Assert.Equal(299, *used);
            *used = 350;
            Assert.Equal((IntPtr)(wa + 8), get((IntPtr)Str("C01"), (IntPtr)Str("CP001")));
            Assert.Equal(300, *used);
        }
        finally
        {
            setTable(IntPtr.Zero);
            Marshal.FreeHGlobal((IntPtr)wa);
        }
    }

    [Fact]
    public void Server010_Get_CAMPAIGN_ACT_WA_FindsAppendsAndStopsWhenFull()
    {
        CheckCampaignTable(t => p010::__Global.gSD_CAMPAIGN_ACT_Wa = (p010::SD_CAMPAIGN_ACT_WA_t*)t,
            (c, n) => (IntPtr)p010::Module.Get_CAMPAIGN_ACT_WA((sbyte*)c, (sbyte*)n));
    }

    /// <summary>
    /// ClearMem keeps lojlnOperID only on records whose EAI name starts with 'D' and whose lOperID is
    /// set, and leaves records past the used count alone.
    /// </summary>
    [Fact]
    public void ClearMem005_KeepsOnlyDRecordsWithAnOperator()
    {
        sbyte* tbl = Alloc(8 + 4 * 100);
        var recs = (p005::IODSCAMP_t*)(tbl + 8);
        try
        {
            string[] eai = { "DIALER", "DIALER", "PREVIEW", "DIALER" };
            int[] oper = { 7, 0, 9, 7 };
            for (int i = 0; i < 4; i++)
            {
                Put(recs[i].cEAIFName, eai[i]);
                recs[i].lOperID = oper[i];
                recs[i].lojlnOperID = 101 + i;
            }
            *(int*)(tbl + 4) = 3;
            p005::Module.s_iIODSCAMPCnt = (int*)(tbl + 4);
            p005::Module.s_stIODSCAMPData = recs;

            p005::Module.ClearMem();

            Assert.Equal(new[] { 101, 0, 0, 104 }, new[] { recs[0].lojlnOperID, recs[1].lojlnOperID, recs[2].lojlnOperID, recs[3].lojlnOperID });
        }
        finally
        {
            p005::Module.s_iIODSCAMPCnt = null;
            p005::Module.s_stIODSCAMPData = null;
            Marshal.FreeHGlobal((IntPtr)tbl);
        }
    }

    /// <summary>
    /// ProcessEverySec refreshes campaign monitoring on the call where its counter reaches 10 and
    /// then every tenth call, and clears an expired wrap-up on every call.
    /// </summary>
    [Fact]
    public void ProcessEverySec006_RefreshesMonitoringEveryTenthCall()
    {
        sbyte* wa = Alloc(ActSize), camp = Alloc(8 + 100), dev = Alloc(8 + 835);
        var act = (p006::SD_CAMPAIGN_ACT_t*)(wa + 8);
        var device = (p006::IODSDEV_t*)(dev + 8);
        try
        {
            Put(((p006::IODSCAMP_t*)(camp + 8))->cCenterID, "C01");
            Put(((p006::IODSCAMP_t*)(camp + 8))->cCampaignNo, "CP001");
            *(int*)(camp + 4) = 1;
            device->cStatus = (sbyte)'A';
            device->iCampIdx = 0;
            *(int*)(dev + 4) = 1;
            p006::Module.gSD_CAMPAIGN_ACT_Wa = (p006::SD_CAMPAIGN_ACT_WA_t*)wa;
            p006::Module.gIODSCampCnt = (int*)(camp + 4);
            p006::Module.gIODSCampData = (p006::IODSCAMP_t*)(camp + 8);
            p006::Module.gIODSCnt = (int*)(dev + 4);
            p006::Module.gIODSData = device;
            p006::Module.vd = 1;

            p006::Module.ProcessEverySec();
            Assert.Equal((sbyte)'W', device->cStatus);
            for (int i = 2; i <= 9; i++)
                p006::Module.ProcessEverySec();
            Assert.Equal(0, *(int*)(wa + 4));

            p006::Module.ProcessEverySec();
            Assert.Equal(1, *(int*)(wa + 4));
            Assert.Equal("CP001", new string(act->szCampaignNo));
            Assert.Equal(1, act->iAgentCnt);

            device->cStatus = (sbyte)' ';
            for (int i = 11; i <= 19; i++)
                p006::Module.ProcessEverySec();
            Assert.Equal(1, act->iAgentCnt);
            p006::Module.ProcessEverySec();
            Assert.Equal(0, act->iAgentCnt);
        }
        finally
        {
            p006::Module.gSD_CAMPAIGN_ACT_Wa = null;
            p006::Module.gIODSCampCnt = null;
            p006::Module.gIODSCampData = null;
            p006::Module.gIODSCnt = null;
            p006::Module.gIODSData = null;
            Marshal.FreeHGlobal((IntPtr)wa);
            Marshal.FreeHGlobal((IntPtr)camp);
            Marshal.FreeHGlobal((IntPtr)dev);
        }
    }

    // 010's data source: ACDTEST of the database service, named IODSTEST in an odbc.ini of the tests (ODBCINI).
    static OdbcConnection IodsDb()
    {
        string ini = Path.Combine(Path.GetTempPath(), "iods-tests-odbc.ini");
        File.WriteAllText(ini, "[IODSTEST]\nDriver=PostgreSQL ANSI\nServername=127.0.0.1\nPort=5432\nDatabase=acdtest\n");
        Environment.SetEnvironmentVariable("ODBCINI", ini);
        // the tests' own statements through the Unicode driver, which takes Mono's wide-character parameters
        var db = new OdbcConnection("Driver=PostgreSQL Unicode;Servername=127.0.0.1;Port=5432;Database=acdtest;UID=acduser0;PWD=acduser0");
        db.Open();
        foreach (string statement in File.ReadAllText(Path.Combine(SiteSession.RepoDir(), "010_part/sql/iods.sql")).Split(';'))
            if (statement.Trim() != "")
                Sql(db, statement);
        foreach (string table in new[] { "IODS_SAMPLE", "IODS_CUST", "IODS_RESULT" })
            Sql(db, "DELETE FROM " + table);
        Assert.Equal(0, p010::Module.ACDIODSDBLogOn(Str("IODSTEST"), Str("acduser0"), Str("acduser0")));
        return db;
    }

    static void LogOut010(OdbcConnection db)
    {
        p010::Module.ACDIODSDBLogOut();
        p010::__ODBCInt_h.ghStmt = null;
        db.Dispose();
    }

    // Runs a statement with its values as parameters (?); a SELECT's rows, columns joined by '|'.
    static string Sql(OdbcConnection db, string sql, params object[] values)
    {
        using (var cmd = new OdbcCommand(sql, db))
        {
            foreach (object v in values)
                cmd.Parameters.Add("", v is int ? OdbcType.Int : OdbcType.VarChar).Value = v;
            if (!sql.StartsWith("SELECT"))
                return cmd.ExecuteNonQuery().ToString();
            using (var r = cmd.ExecuteReader())
            {
                var rows = new StringBuilder();
                while (r.Read())
                    for (int i = 0; i < r.FieldCount; i++)
                        rows.Append(r[i]).Append(i + 1 < r.FieldCount ? "|" : "\n");
                return rows.ToString();
            }
        }
    }

    /// <summary>
    /// Message 08: the called customers become call results numbered after the last one; the
    /// customers not yet called stay.
    /// </summary>
    [Fact]
    public void Server010_Message08_CalledCustomersBecomeResults()
    {
        var db = IodsDb();
        try
        {
            Sql(db, "INSERT INTO IODS_RESULT (RESULT_SEQ, CUST_ID) VALUES (?, ?)", 5, "K0");
            Sql(db, "INSERT INTO IODS_CUST (CUST_ID, CUST_NAME, TEL_NO, CALL_YN) VALUES (?, ?, ?, ?), (?, ?, ?, ?)",
                "K1", "Kim", "0215551234", "Y", "K2", "Lee", "0215555678", "N");

            Assert.Equal(0, p010::Module.vMsgProc(Str("08")));

            Assert.Equal("5|K0||\n6|K1|Kim|0215551234\n", Sql(db, "SELECT RESULT_SEQ, CUST_ID, CUST_NAME, TEL_NO FROM IODS_RESULT ORDER BY RESULT_SEQ"));
            Assert.Equal("K2\n", Sql(db, "SELECT CUST_ID FROM IODS_CUST"));
        }
        finally
        {
            LogOut010(db);
        }
    }

    /// <summary>
    /// Message 05 moves the samples into the customers and answers 0; a sample already a customer
    /// (the insert refused) answers -1 and stays a sample.
    /// </summary>
    [Fact]
    public void Server010_Message05_AFailedMoveAnswersFailure()
    {
        var db = IodsDb();
        try
        {
            Sql(db, "INSERT INTO IODS_SAMPLE (CUST_ID, CUST_NAME, TEL_NO) VALUES (?, ?, ?)", "K1", "Kim", "0215551234");
            Assert.Equal(0, p010::Module.vMsgProc(Str("05")));
            Assert.Equal("K1|N\n", Sql(db, "SELECT CUST_ID, CALL_YN FROM IODS_CUST"));
            Assert.Equal("", Sql(db, "SELECT CUST_ID FROM IODS_SAMPLE"));

            Sql(db, "INSERT INTO IODS_SAMPLE (CUST_ID, CUST_NAME, TEL_NO) VALUES (?, ?, ?)", "K1", "Kim", "0215551234");
            Assert.Equal(-1, p010::Module.vMsgProc(Str("05")));
            Assert.Equal("K1\n", Sql(db, "SELECT CUST_ID FROM IODS_SAMPLE"));
        }
        finally
        {
            LogOut010(db);
        }
    }

    // A record of `size` bytes: offset, value pairs (a string or char as ASCII, an int as 4 bytes).
    static byte[] Rec(int size, params object[] fields)
    {
        var rec = new byte[size];
        for (int i = 0; i < fields.Length; i += 2)
            (fields[i + 1] is int n ? BitConverter.GetBytes(n) : Encoding.ASCII.GetBytes(fields[i + 1].ToString())).CopyTo(rec, (int)fields[i]);
        return rec;
    }

    // The table file of `key` in dir: the used count (the number of records) at offset 4, then the records.
    static void Table(string dir, int key, params byte[][] recs)
    {
        var data = new MemoryStream();
        data.Write(BitConverter.GetBytes(0), 0, 4);
        data.Write(BitConverter.GetBytes(recs.Length), 0, 4);
        foreach (byte[] rec in recs)
            data.Write(rec, 0, rec.Length);
        File.WriteAllBytes(Path.Combine(dir, "iods-" + key + ".shm"), data.ToArray());
    }

    // Runs part011.exe with args on the table files of dir; what it prints.
    static string Run011(string dir, string args)
    {
        var start = new ProcessStartInfo("mono", "part011.exe " + args)
        {
            WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory,
            UseShellExecute = false,
            RedirectStandardOutput = true
        };
        start.EnvironmentVariables["IODS_SHM_DIR"] = dir;
        using (var p = Process.Start(start))
        {
            string output = p.StandardOutput.ReadToEnd();
            p.WaitForExit();
            return output;
        }
    }

    static string TableDir()
    {
        string dir = Path.Combine(Path.GetTempPath(), "iods-tests-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        return dir;
    }

    static byte[] Device(string agent, char status, int camp) => Rec(835, 0, agent, 9, status, 11, agent, 186, camp);

    /// <summary>
    /// `stag 2` prints each used device record: agent id, status, logged-in agent and campaign index.
    /// </summary>
    [Fact]
    public void Admin011_Stag2_PrintsTheDevices()
    {
        string dir = TableDir();
        try
        {
            Table(dir, 0x5003, Device("1001", 'W', 0), Device("1002", 'A', 3));
            Assert.Equal("  0 1001     [W] 1001     camp 0\n  1 1002     [A] 1002     camp 3\n", Run011(dir, "stag 2"));
        }
        finally
        {
            Directory.Delete(dir, true);
        }
    }

    /// <summary>
    /// `wa 1` prints each used campaign slot with the agents on it.
    /// </summary>
    [Fact]
    public void Admin011_Wa1_PrintsTheCampaignSlots()
    {
        string dir = TableDir();
        try
        {
            Table(dir, 0x5002, Rec(Slot, 4, 2, 8, "C01", 51, "CP001"), Rec(Slot, 4, 0, 8, "C01", 51, "CP002"));
            Assert.Equal("  0 C01        CP001      agents 2\n  1 C01        CP002      agents 0\n", Run011(dir, "wa 1"));
        }
        finally
        {
            Directory.Delete(dir, true);
        }
    }

    /// <summary>
    /// `disable AGENTID` takes the agent's device off its campaign (index -1, status blank) and
    /// leaves the other devices alone.
    /// </summary>
    [Fact]
    public void Admin011_Disable_TakesTheAgentsDeviceOffItsCampaign()
    {
        string dir = TableDir();
        try
        {
            Table(dir, 0x5003, Device("1001", 'W', 0), Device("1002", 'A', 3));
            Assert.Equal("device 1 of agent 1002 disabled\n", Run011(dir, "disable 1002"));
            Assert.Equal("  0 1001     [W] 1001     camp 0\n  1 1002     [ ] 1002     camp -1\n", Run011(dir, "stag 2"));
        }
        finally
        {
            Directory.Delete(dir, true);
        }
    }
}
