using System;
using System.Runtime.InteropServices;

internal unsafe partial class Module
{
    /// <summary>
    /// Logs on to the database named in the settings file (first argument, default iodscampsch.ini),
    /// maps the campaign, device and campaign activity tables and calls ProcessEverySec once a second.
    /// </summary>
    public static int Main(string[] args)
    {
        sbyte* szIni = (sbyte*)Marshal.StringToHGlobalAnsi(args.Length > 0 ? args[0] : "iodscampsch.ini");
        sbyte* szDsn = stackalloc sbyte[256];
        sbyte* szUid = stackalloc sbyte[64];
        sbyte* szPwd = stackalloc sbyte[64];
        sbyte* szSect = (sbyte*)Marshal.StringToHGlobalAnsi("DATABASE");
        sbyte* szEmpty = (sbyte*)Marshal.StringToHGlobalAnsi("");
        sbyte* pShm;

        ComnGetPrivateProfileString(szSect, (sbyte*)Marshal.StringToHGlobalAnsi("DSN"), szEmpty, szDsn, 256, szIni);
        ComnGetPrivateProfileString(szSect, (sbyte*)Marshal.StringToHGlobalAnsi("UID"), szEmpty, szUid, 64, szIni);
        ComnGetPrivateProfileString(szSect, (sbyte*)Marshal.StringToHGlobalAnsi("PWD"), szEmpty, szPwd, 64, szIni);
        giWrapupTime = ComnGetPrivateProfileInt((sbyte*)Marshal.StringToHGlobalAnsi("IODSCAMPSCH"),
            (sbyte*)Marshal.StringToHGlobalAnsi("WRAPUP_TIME"), 30, szIni);
        if (ComnDBLogOn(szDsn, szUid, szPwd) != 0)
        {
            Console.WriteLine("ComnDBLogOn({0}) failed", new string(szDsn));
            return 1;
        }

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
        gIODSData = (IODSDEV_t*)(pShm + 8);

        for (;;)
        {
            ProcessEverySec();
            Sleep(1000);
        }
    }

    /// <summary>
    /// Refreshes campaign monitoring: one activity slot per IODS campaign (found or appended by
    /// Get_CAMPAIGN_ACT_WA) gets its keys, the number of agents whose device is on the campaign, and
    /// the time of the refresh. Returns the number of campaigns refreshed, or -1 when a table is not
    /// mapped or the activity table is full.
    /// </summary>
    public static int iUpdateCampMoni()
    {
        int i, j, now;
        SD_CAMPAIGN_ACT_t* ptCampaignAct;

        if (gIODSCampData == null || gIODSData == null)
            return -1;
        now = time(null);
        for (i = 0; i < *gIODSCampCnt; i++)
        {
            ptCampaignAct = (SD_CAMPAIGN_ACT_t*)Get_CAMPAIGN_ACT_WA(gIODSCampData[i].cCenterID, gIODSCampData[i].cCampaignNo);
            if (ptCampaignAct == null)
                return -1;
            strcpy(ptCampaignAct->szCenterId, gIODSCampData[i].cCenterID);
            strcpy(ptCampaignAct->szCampaignNo, gIODSCampData[i].cCampaignNo);
            ptCampaignAct->iAgentCnt = 0;
            for (j = 0; j < *gIODSCnt; j++)
                if (gIODSData[j].iCampIdx == i && gIODSData[j].cStatus != ' ' && gIODSData[j].cStatus != 0)
                    ptCampaignAct->iAgentCnt++;
            ptCampaignAct->lUpdTime = now;
        }
        return i;
    }

    /// <summary>
    /// Puts every device that has been in wrap-up for giWrapupTime seconds or more back to waiting.
    /// </summary>
    public static void WrapupClearProcessing()
    {
        int i, now;

        if (gIODSData == null)
            return;
        now = time(null);
        for (i = 0; i < *gIODSCnt; i++)
        {
            if (gIODSData[i].cStatus == IODS_STAT_WRAPUP && now - gIODSData[i].lStatTime >= giWrapupTime)
            {
                gIODSData[i].cStatus = IODS_STAT_WAIT;
                gIODSData[i].lStatTime = now;
            }
        }
    }
}
