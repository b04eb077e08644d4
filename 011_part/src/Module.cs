/*
 * Declares native imports from the libcmt C runtime and the ComnIODS library, along with helpers
 * that work on raw memory blocks through fixed byte offsets. One helper picks among four
 * staging-data loaders by digit character, and another picks between agent and campaign display. A
 * third writes two marker values into the block at gIODSData. The last one looks up a campaign
 * record by center ID and campaign number in the table at gSD_CAMPAIGN_ACT_Wa, and claims a new
 * slot when no record matches.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Security;

partial class Module
{
    /// <summary>
    /// Each native string is passed as a pointer to NUL-terminated bytes, and
    /// SuppressUnmanagedCodeSecurity skips the security stack walk on every call.
    /// </summary>
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int strncmp(sbyte *p0, sbyte *p1, uint p2);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int ComnGetPrivateProfileString(sbyte *p0, sbyte *p1, sbyte *p2, sbyte *p3, int p4, sbyte *p5);
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe sbyte* strcpy(sbyte *p0, sbyte *p1);
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe void *memset(void *p0, int p1, uint p2);
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern void exit(int p0);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int ComnPutPrivateProfileString(sbyte *p0, sbyte *p1, sbyte *p2, int p3, sbyte *p4);
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int strcmp(sbyte *p0, sbyte *p1);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe sbyte* ComnRTrim(sbyte *p0, int p1);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int IodsCampIdx(sbyte *p0);
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe sbyte* strncpy(sbyte *p0, sbyte *p1, uint p2);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe void GetCurTime(int p0, int p1, sbyte p2, sbyte *p3);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe void tbncopy(sbyte *p0, sbyte *p1, int p2);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int FindAgtID(sbyte *p0);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int ComnGetSharedMemory(int p0, sbyte **p1, int p2, int p3);
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe int ComnGetPrivateProfileInt(sbyte *p0, sbyte *p1, int p2, sbyte *p3);
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern unsafe uint strlen(sbyte *p0);
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity] 
    public static extern uint _mainCRTStartup();

    public static void vGetIodsStagData2(sbyte c)
    {
        int @as = (int)c;
        // 49 is the ASCII code for '1', so the characters '1' to '4' map to cases 0 to 3 and any
        // other character calls nothing.
        @as -= 49;
        switch (@as)
        {
            case 0:
                vGetIodsStagData21();
                break;
            case 1:
                vGetIodsStagData22();
                break;
            case 2:
                vGetIodsStagData23();
                break;
            case 3:
                vGetIodsStagData24();
                break;
        }
    }

    /// <summary>
    /// Writes -1 as an int at offset 186 and a space byte at offset 9, so gIODSData must already
    /// point to a block at least 190 bytes long.
    /// </summary>
    public static unsafe void SetIodsDisable()
    {
        *(int*)((long)gIODSData + 186L) = -1;
        *(sbyte*)((long)gIODSData + 9L) = 32;
    }

    public static unsafe void DisWAData(sbyte *argv)
    {
        // Only the first byte is checked: '1' shows agent data, and any other first byte shows
        // campaign data.
        if (*argv == 49)
        {
            DisWAAgentData();
            return;
        }
        DisWACampData();
    }

    /// <summary>
    /// The table keeps its record count as an int at offset 4, followed by 192-byte records from
    /// offset 8. Within each record, the center ID is compared at offset 8 and the campaign number
    /// at offset 51.
    /// </summary>
    public static unsafe sbyte *Get_CAMPAIGN_ACT_WA(sbyte *szCenterID, sbyte *szCampaignNo)
    {
        nint result;
        if (gSD_CAMPAIGN_ACT_Wa == (SD_CAMPAIGN_ACT_WA_t*)((nint)0))
        {
            result = 0;
        }
        else
        {
            int num = *(int*)((long)gSD_CAMPAIGN_ACT_Wa + 4L);
            // A count at or above 300 is clamped and written back, so the scan never goes past 300
            // records.
            if (num >= 300)
            {
                *(int*)((long)gSD_CAMPAIGN_ACT_Wa + 4L) = 300;
                num = 300;
            }
            for (int i = 0; i < num; i++)
            {
                SD_CAMPAIGN_ACT_t *ptr = (SD_CAMPAIGN_ACT_t*)((nint)gSD_CAMPAIGN_ACT_Wa + 8 + i * 192);
                if (strcmp(szCenterID, (sbyte*)((nint)ptr + 8)) == 0 && strcmp(szCampaignNo, (sbyte*)((nint)ptr + 51)) == 0)
                {
                    return (sbyte*)((nint)ptr);
                }
            }
            // When nothing matches, the count is incremented and the next slot is returned without
            // being filled in. For example, num 10 gives offset 8+10*192=1928. At num 299 the test
            // fails, so the call returns null.
            if (num + 1 < 300)
            {
                *(int*)((long)gSD_CAMPAIGN_ACT_Wa + 4L) = *(int*)((long)gSD_CAMPAIGN_ACT_Wa + 4L) + 1;
                result = (nint)gSD_CAMPAIGN_ACT_Wa + 8 + num * 192;
            }
            else
            {
                result = 0;
            }
        }
        return (sbyte*)result;
    }
}
