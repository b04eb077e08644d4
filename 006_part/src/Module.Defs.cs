using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[assembly: InternalsVisibleTo("CSharp.Tests")]

/// <summary>
/// One campaign activity slot (192 bytes); the centre id is at offset 8 and the campaign number at
/// offset 51. The refresh writes the number of agents on the campaign and the time of the refresh.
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
/// The campaign activity table: an 8-byte header whose int at offset 4 is the used count, then
/// MAX_INSTANCE slots.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8 + 300 * 192)]
public struct SD_CAMPAIGN_ACT_WA_t
{
    public int cReserved;
    public int cDatCnt;
}

/// <summary>
/// One record of the IODS campaign table (100 bytes, after an 8-byte header with the count at 4).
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

/// <summary>
/// One IODS device record (835 bytes, after an 8-byte header with the count at 4): agent id at 0,
/// status at 9, logged-in agent id at 11, campaign index at 186, time of the last status change at 190.
/// </summary>
[StructLayout(LayoutKind.Explicit, Size = 835)]
public unsafe struct IODSDEV_t
{
    [FieldOffset(0)] public fixed sbyte cAgentID[9];
    [FieldOffset(9)] public sbyte cStatus;
    [FieldOffset(11)] public fixed sbyte cLoginID[9];
    [FieldOffset(186)] public int iCampIdx;
    [FieldOffset(190)] public int lStatTime;
}

[StructLayout(LayoutKind.Sequential)]
public struct tm
{
    public int tm_sec, tm_min, tm_hour, tm_mday, tm_mon, tm_year, tm_wday, tm_yday, tm_isdst;
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct _iobuf
{
    public sbyte* _ptr;
    public int _cnt;
    public sbyte* _base;
    public int _flag, _file, _charbuf, _bufsiz;
    public sbyte* _tmpfname;
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct _SECURITY_ATTRIBUTES
{
    public uint nLength;
    public void* lpSecurityDescriptor;
    public int bInheritHandle;
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct _STARTUPINFOA
{
    public uint cb;
    public sbyte* lpReserved, lpDesktop, lpTitle;
    public uint dwX, dwY, dwXSize, dwYSize, dwXCountChars, dwYCountChars, dwFillAttribute, dwFlags;
    public ushort wShowWindow, cbReserved2;
    public byte* lpReserved2;
    public void* hStdInput, hStdOutput, hStdError;
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct _PROCESS_INFORMATION
{
    public void* hProcess, hThread;
    public uint dwProcessId, dwThreadId;
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct tagPROCESSENTRY32
{
    public uint dwSize, cntUsage, th32ProcessID;
    public ulong th32DefaultHeapID;
    public uint th32ModuleID, cntThreads, th32ParentProcessID;
    public int pcPriClassBase;
    public uint dwFlags;
    public fixed sbyte szExeFile[260];
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct _WIN32_FIND_DATAA
{
    public uint dwFileAttributes;
    public ulong ftCreationTime, ftLastAccessTime, ftLastWriteTime;
    public uint nFileSizeHigh, nFileSizeLow, dwReserved0, dwReserved1;
    public fixed sbyte cFileName[260];
    public fixed sbyte cAlternateFileName[14];
}

[StructLayout(LayoutKind.Sequential)]
public struct timeval
{
    public int tv_sec, tv_usec;
}

[StructLayout(LayoutKind.Sequential)]
public struct timezone
{
    public int tz_minuteswest, tz_dsttime;
}

internal unsafe partial class Module
{
    /// <summary>
    /// Shared memory keys and sizes of the tables the scheduler maps; every table has an 8-byte
    /// header whose int at offset 4 is the used count.
    /// </summary>
    public const int SHM_KEY_IODS_CAMP = 0x5001;
    public const int SHM_KEY_CAMP_ACT = 0x5002;
    public const int SHM_KEY_IODS_DEV = 0x5003;
    public const int IODSCAMP_SHM_SIZE = 8 + 300 * 100;
    public const int IODSDEV_SHM_SIZE = 8 + 500 * 835;

    /// <summary>
    /// Device status: waiting for a call, and in wrap-up after one.
    /// </summary>
    public const sbyte IODS_STAT_WAIT = (sbyte)'W';
    public const sbyte IODS_STAT_WRAPUP = (sbyte)'A';

    /// <summary>
    /// Call counter of ProcessEverySec, cycling 1..10.
    /// </summary>
    public static int vd;

    public static SD_CAMPAIGN_ACT_WA_t* gSD_CAMPAIGN_ACT_Wa;
    public static int* gIODSCampCnt;
    public static IODSCAMP_t* gIODSCampData;
    public static int* gIODSCnt;
    public static IODSDEV_t* gIODSData;

    /// <summary>
    /// Seconds an agent stays in wrap-up before WrapupClearProcessing puts it back to waiting.
    /// </summary>
    public static int giWrapupTime = 30;
}
