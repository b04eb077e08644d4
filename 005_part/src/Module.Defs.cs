using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[assembly: InternalsVisibleTo("CSharp.Tests")]

/// <summary>
/// One record of the IODS campaign table in shared memory (100 bytes). The table starts with an
/// 8-byte header whose int at offset 4 is the used count.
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

internal unsafe partial class Module
{
    /// <summary>
    /// Shared memory key of the IODS campaign table and its size: header plus MAX_IODSCAMP records.
    /// </summary>
    public const int SHM_KEY_IODS_CAMP = 0x5001;
    public const int MAX_IODSCAMP = 300;
    public const int IODSCAMP_SHM_SIZE = 8 + MAX_IODSCAMP * 100;

    /// <summary>
    /// Points at the used count (offset 4) and the first record (offset 8) of the mapped table.
    /// </summary>
    public static int* s_iIODSCAMPCnt;
    public static IODSCAMP_t* s_stIODSCAMPData;

    /// <summary>
    /// Maps the campaign table and clears the operator ids ClearMem does not keep.
    /// </summary>
    public static int Main(string[] args)
    {
        sbyte* pShm = null;

        if (ComnGetSharedMemory(SHM_KEY_IODS_CAMP, &pShm, IODSCAMP_SHM_SIZE, 1) != 0)
        {
            System.Console.WriteLine("ComnGetSharedMemory({0}) failed", SHM_KEY_IODS_CAMP);
            return 1;
        }
        s_iIODSCAMPCnt = (int*)(pShm + 4);
        s_stIODSCAMPData = (IODSCAMP_t*)(pShm + 8);
        ClearMem();
        System.Console.WriteLine("ClearMem: {0} campaign records", *s_iIODSCAMPCnt);
        return 0;
    }
}
