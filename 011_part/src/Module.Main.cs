using System;
using System.Runtime.InteropServices;

partial class Module
{
    /// <summary>
    /// Maps the IODS tables and runs one command:
    ///   wa 1|2          shows the campaign work area (1 agents per campaign, else campaign keys)
    ///   stag 1|2|3|4    shows the IODS campaign, device or agent table, or the tables' counts
    ///   disable AGENTID disables the agent's device
    /// </summary>
    public static unsafe int Main(string[] args)
    {
        sbyte* pShm;
        int idx;

        if (ComnGetSharedMemory(SHM_KEY_CAMP_ACT, &pShm, sizeof(SD_CAMPAIGN_ACT_WA_t), 1) != 0)
            return 2;
        gSD_CAMPAIGN_ACT_Wa = (SD_CAMPAIGN_ACT_WA_t*)pShm;
        if (ComnGetSharedMemory(SHM_KEY_IODS_CAMP, &pShm, IODSCAMP_SHM_SIZE, 1) != 0)
            return 2;
        gIODSCampCnt = (int*)(pShm + 4);
        gIODSCampData = (IODSCAMP_t*)(pShm + 8);
        if (ComnGetSharedMemory(SHM_KEY_IODS_DEV, &pShm, IODSDEV_SHM_SIZE, 1) != 0)
            return 2;
        gIODSCnt = (int*)(pShm + 4);
        gIODSData = pShm + 8;
        if (ComnGetSharedMemory(SHM_KEY_AGT, &pShm, AGT_SHM_SIZE, 1) != 0)
            return 2;
        gAGTCnt = (int*)(pShm + 4);
        gAGTData = pShm + 8;

        if (args.Length == 2 && args[0] == "wa")
            DisWAData((sbyte*)Marshal.StringToHGlobalAnsi(args[1]));
        else if (args.Length == 2 && args[0] == "stag" && args[1].Length > 0)
            vGetIodsStagData2((sbyte)args[1][0]);
        else if (args.Length == 2 && args[0] == "disable")
        {
            if ((idx = FindAgtID((sbyte*)Marshal.StringToHGlobalAnsi(args[1]))) < 0)
            {
                Console.WriteLine("agent {0} not found", args[1]);
                return 1;
            }
            gIODSData += idx * 835;
            SetIodsDisable();
            Console.WriteLine("device {0} of agent {1} disabled", idx, args[1]);
        }
        else
        {
            Console.WriteLine("usage: part011 wa 1|2 | stag 1|2|3|4 | disable AGENTID");
            return 1;
        }
        return 0;
    }

    /// <summary>
    /// Agent data of the campaign work area: the agents counted on each campaign slot.
    /// </summary>
    public static unsafe void DisWAAgentData()
    {
        SD_CAMPAIGN_ACT_t* ptr;
        for (int i = 0; i < gSD_CAMPAIGN_ACT_Wa->cDatCnt && i < 300; i++)
        {
            ptr = (SD_CAMPAIGN_ACT_t*)((sbyte*)gSD_CAMPAIGN_ACT_Wa + 8 + i * 192);
            Console.WriteLine("{0,3} {1,-10} {2,-10} agents {3}", i, new string(ptr->szCenterId), new string(ptr->szCampaignNo), ptr->iAgentCnt);
        }
    }

    /// <summary>
    /// Campaign data of the campaign work area: each slot's keys and the time it was last refreshed.
    /// </summary>
    public static unsafe void DisWACampData()
    {
        SD_CAMPAIGN_ACT_t* ptr;
        Console.WriteLine("used {0}", gSD_CAMPAIGN_ACT_Wa->cDatCnt);
        for (int i = 0; i < gSD_CAMPAIGN_ACT_Wa->cDatCnt && i < 300; i++)
        {
            ptr = (SD_CAMPAIGN_ACT_t*)((sbyte*)gSD_CAMPAIGN_ACT_Wa + 8 + i * 192);
            Console.WriteLine("{0,3} {1,-10} {2,-10} {3:yyyy-MM-dd HH:mm:ss}", i, new string(ptr->szCenterId), new string(ptr->szCampaignNo),
                DateTimeOffset.FromUnixTimeSeconds(ptr->lUpdTime).LocalDateTime);
        }
    }

    /// <summary>
    /// The IODS campaign table: keys, name, EAI interface and operator ids.
    /// </summary>
    public static unsafe void vGetIodsStagData21()
    {
        IODSCAMP_t* ptr;
        for (int i = 0; i < *gIODSCampCnt; i++)
        {
            ptr = gIODSCampData + i;
            Console.WriteLine("{0,3} {1,-10} {2,-10} {3,-20} {4,-10} oper {5} ojln {6}", i, new string(ptr->cCenterID), new string(ptr->cCampaignNo),
                new string(ptr->cCampaignName), new string(ptr->cEAIFName), ptr->lOperID, ptr->lojlnOperID);
        }
    }

    /// <summary>
    /// The IODS device table: agent id, status, logged-in agent id and campaign index.
    /// </summary>
    public static unsafe void vGetIodsStagData22()
    {
        sbyte* ptr;
        for (int i = 0; i < *gIODSCnt; i++)
        {
            ptr = gIODSData + i * 835;
            Console.WriteLine("{0,3} {1,-8} [{2}] {3,-8} camp {4}", i, new string(ptr, 0, 8).TrimEnd('\0'), (char)ptr[9],
                new string(ptr, 11, 8).TrimEnd('\0'), *(int*)(ptr + 186));
        }
    }

    /// <summary>
    /// The IODS agent table: agent ids.
    /// </summary>
    public static unsafe void vGetIodsStagData23()
    {
        for (int i = 0; i < *gAGTCnt; i++)
            Console.WriteLine("{0,3} {1}", i, new string(gAGTData + i * 1573, 0, 8).TrimEnd('\0'));
    }

    /// <summary>
    /// The used counts of the four tables.
    /// </summary>
    public static unsafe void vGetIodsStagData24()
    {
        Console.WriteLine("campaigns {0} devices {1} agents {2} campaign slots {3}", *gIODSCampCnt, *gIODSCnt, *gAGTCnt, gSD_CAMPAIGN_ACT_Wa->cDatCnt);
    }
}
