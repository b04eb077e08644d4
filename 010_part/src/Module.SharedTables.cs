/*
 * Works on fixed-size records in global tables through raw byte offsets. SetIODSDevice rebuilds
 * the first entries of gIODSData from gAGTData. Get_CAMPAIGN_ACT_WA finds a campaign entry by
 * center ID and campaign number; when none matches, it reserves the next slot by raising the
 * stored count.
 */
using System;

using static SmallDefs;
using static Microsoft.VisualC._syscrt1;
using static __Global;
using static Libcomms.__proto;
using static Libcomms._001_;
using static Libcomms._009_;
using static _SqlScom_h;
using static Globalinc.__arsvr_h;
using static __MSxUtil_h;
using static Microsoft._Foundation.PLATFORM;
using static Globalinc.__iodsfuncs;

internal partial class Module
{

    public unsafe static void SetIODSDevice()     //AGTID
    {
        Int32 par_i;

        int     iCnt;
        iCnt = gAGTCnt[0];
        for (par_i = 0; par_i < iCnt; par_i++)
            if (par_i < gIODSCnt[0])
            {
                // Clears the whole 835-byte record, so every byte not written below stays zero,
                // including bytes 8, 10 and 19 onward; for par_i = 2 the record starts at byte
                // 1670.
                memset((SByte*)gIODSData + par_i * 835, 0, 835);
                memcpy((SByte*)gIODSData + par_i * 835, (SByte*)gAGTData + par_i * 1573, 8);
                memcpy((SByte*)gIODSData + par_i * 835 + 11, (SByte*)gAGTData + par_i * 1573, 8);
                ((SByte*)gIODSData)[par_i * 835 + 9] = (SByte)'W';
            }
    }

    #region OLD_DATABASE
    #region CAMPION

    public unsafe static SByte* Get_CAMPAIGN_ACT_WA(SByte* szCenterID, SByte* szCampaignNo)
    {
        Int32 workCnt;
        int i;
        void* Address;

        SD_CAMPAIGN_ACT_t* Sp_CaActCtl;
        if (gSD_CAMPAIGN_ACT_Wa == null)
        {
            return(null);
        }
        workCnt = gSD_CAMPAIGN_ACT_Wa->cDatCnt;
        // Caps the stored count at 300, the number of 192-byte slots after the 8-byte header, and
        // writes the cap back into the table.
        if (workCnt >= 300) {
            gSD_CAMPAIGN_ACT_Wa->cDatCnt = 300;
            workCnt = 300;
        }
        for (i = 0; i < workCnt; i++)
        {
            Sp_CaActCtl = (SD_CAMPAIGN_ACT_t*)((SByte*)gSD_CAMPAIGN_ACT_Wa + 8 + i * 192);

            if (strcmp(szCenterID, Sp_CaActCtl->cCenterID) == 0) {
                if(strcmp(szCampaignNo, Sp_CaActCtl->cCampaignNo) == 0) {
                    return((SByte*)Sp_CaActCtl);
                }
            }
        }
        i = gSD_CAMPAIGN_ACT_Wa->cDatCnt;
        // Appends only while i + 1 < 300: a count of 298 hands out slot 298 and becomes 299, and a
        // count of 299 returns null.
        if((i + 1) < 300) {
            gSD_CAMPAIGN_ACT_Wa->cDatCnt = gSD_CAMPAIGN_ACT_Wa->cDatCnt + 1;
            Address = (void*)((SByte*)gSD_CAMPAIGN_ACT_Wa + 8 + (i * 192));
        } else {
            Address = null;
        }
        return((SByte*)Address);
    }

    #endregion
    #endregion
}
