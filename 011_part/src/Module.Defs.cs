using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[assembly: InternalsVisibleTo("CSharp.Tests")]

/// <summary>
/// One campaign activity slot (192 bytes): refresh time, agents on the campaign, centre id at
/// offset 8, campaign number at offset 51.
/// </summary>
[StructLayout(LayoutKind.Explicit, Size = 192)]
public unsafe struct SD_CAMPAIGN_ACT_t
{
    [FieldOffset(0)] public int lUpdTime;
    [FieldOffset(4)] public int iAgentCnt;
    [FieldOffset(8)] public fixed sbyte szCenterId[43];
    [FieldOffset(51)] public fixed sbyte szCampaignNo[21];
}

/// <summary>
/// The campaign activity table: an 8-byte header whose int at offset 4 is the used count, then 300
/// slots.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8 + 300 * 192)]
public struct SD_CAMPAIGN_ACT_WA_t
{
    public int cReserved;
    public int cDatCnt;
}

/// <summary>
/// One record of the IODS campaign table (100 bytes).
/// </summary>
[StructLayout(LayoutKind.Sequential, Pack = 1, Size = 100)]
public unsafe struct IODSCAMP_t
{
    public fixed sbyte cCenterID[11];
    public fixed sbyte cCampaignNo[11];
    public fixed sbyte cCampaignName[41];
    public fixed sbyte cEAIFName[21];
    public int lOperID;
    public int lojlnOperID;
}

partial class Module
{
    /// <summary>
    /// Shared memory keys and sizes of the IODS tables; each starts with an 8-byte header whose int
    /// at offset 4 is the used count. Device records are 835 bytes, agent records 1573.
    /// </summary>
    public const int SHM_KEY_IODS_CAMP = 0x5001;
    public const int SHM_KEY_CAMP_ACT = 0x5002;
    public const int SHM_KEY_IODS_DEV = 0x5003;
    public const int SHM_KEY_AGT = 0x5004;
    public const int IODSCAMP_SHM_SIZE = 8 + 300 * 100;
    public const int IODSDEV_SHM_SIZE = 8 + 500 * 835;
    public const int AGT_SHM_SIZE = 8 + 500 * 1573;

    public static unsafe SD_CAMPAIGN_ACT_WA_t* gSD_CAMPAIGN_ACT_Wa;
    public static unsafe int* gIODSCampCnt;
    public static unsafe IODSCAMP_t* gIODSCampData;
    public static unsafe int* gIODSCnt;
    public static unsafe sbyte* gIODSData;
    public static unsafe int* gAGTCnt;
    public static unsafe sbyte* gAGTData;
}
