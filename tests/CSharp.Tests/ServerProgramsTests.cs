extern alias p005;
extern alias p006;
extern alias p010;
extern alias p011;

using System;
using System.Runtime.InteropServices;
using Xunit;

/// <summary>
/// The server programs' own table code (005 ClearMem, 006/010/011 Get_CAMPAIGN_ACT_WA, 006
/// ProcessEverySec) on tables allocated here, laid out as in shared memory: an 8-byte header whose
/// int at offset 4 is the used count, then the records.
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
    public void Scheduler006_Get_CAMPAIGN_ACT_WA_FindsAppendsAndStopsWhenFull()
    {
        CheckCampaignTable(t => p006::Module.gSD_CAMPAIGN_ACT_Wa = (p006::SD_CAMPAIGN_ACT_WA_t*)t,
            (c, n) => (IntPtr)p006::Module.Get_CAMPAIGN_ACT_WA((sbyte*)c, (sbyte*)n));
    }

    [Fact]
    public void Server010_Get_CAMPAIGN_ACT_WA_FindsAppendsAndStopsWhenFull()
    {
        CheckCampaignTable(t => p010::__Global.gSD_CAMPAIGN_ACT_Wa = (p010::SD_CAMPAIGN_ACT_WA_t*)t,
            (c, n) => (IntPtr)p010::Module.Get_CAMPAIGN_ACT_WA((sbyte*)c, (sbyte*)n));
    }

    [Fact]
    public void Admin011_Get_CAMPAIGN_ACT_WA_FindsAppendsAndStopsWhenFull()
    {
        CheckCampaignTable(t => p011::Module.gSD_CAMPAIGN_ACT_Wa = (p011::SD_CAMPAIGN_ACT_WA_t*)t,
            (c, n) => (IntPtr)p011::Module.Get_CAMPAIGN_ACT_WA((sbyte*)c, (sbyte*)n));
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
}
