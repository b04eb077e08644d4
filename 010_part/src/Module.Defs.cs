using System;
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
    [FieldOffset(8)] public fixed sbyte cCenterID[43];
    [FieldOffset(51)] public fixed sbyte cCampaignNo[21];
}

/// <summary>
/// The campaign activity table: an 8-byte header whose int at offset 4 is the used count, then 300
/// slots of 192 bytes.
/// </summary>
[StructLayout(LayoutKind.Sequential, Size = 8 + 300 * 192)]
public struct SD_CAMPAIGN_ACT_WA_t
{
    public int cReserved;
    public int cDatCnt;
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
public unsafe struct _RTL_CRITICAL_SECTION
{
    public void* DebugInfo;
    public int LockCount, RecursionCount;
    public void* OwningThread, LockSemaphore;
    public UIntPtr SpinCount;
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
public struct in_addr
{
    public uint S_addr;
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct sockaddr
{
    public ushort sa_family;
    public fixed sbyte sa_data[14];
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct sockaddr_in
{
    public short sin_family;
    public ushort sin_port;
    public in_addr sin_addr;
    public fixed sbyte sin_zero[8];
}

[StructLayout(LayoutKind.Sequential)]
public unsafe struct WSAData
{
    public ushort wVersion, wHighVersion;
    public fixed sbyte szDescription[257];
    public fixed sbyte szSystemStatus[129];
    public ushort iMaxSockets, iMaxUdpDg;
    public sbyte* lpVendorInfo;
}

/// <summary>
/// Scalar types and limits shared by every file.
/// </summary>
public static class SmallDefs
{
    public const int MAX_INSTANCE = 300;
}

/// <summary>
/// The IODS tables in shared memory; each starts with an 8-byte header whose int at offset 4 is the
/// used count. Device records are 835 bytes, agent records 1573.
/// </summary>
public static class __IODSGlobal_h
{
    public const int SHM_KEY_CAMP_ACT = 0x5002;
    public const int SHM_KEY_IODS_DEV = 0x5003;
    public const int SHM_KEY_AGT = 0x5004;
    public const int IODSDEV_SHM_SIZE = 8 + 500 * 835;
    public const int AGT_SHM_SIZE = 8 + 500 * 1573;
}

/// <summary>
/// The mapped IODS tables: campaign activity, device records and their count, agent records and
/// their count.
/// </summary>
public unsafe partial class __Global
{
    public static SD_CAMPAIGN_ACT_WA_t* gSD_CAMPAIGN_ACT_Wa;
    public static int* gIODSCnt;
    public static void* gIODSData;
    public static int* gAGTCnt;
    public static void* gAGTData;
}

/// <summary>
/// The server's ODBC environment, connection and statement handles.
/// </summary>
public static unsafe class __ODBCInt_h
{
    public static void* ghEnv;
    public static void* ghDbc;
    public static void* ghStmt;
}

/// <summary>
/// ODBC constants.
/// </summary>
public static class __ODBCIntc_h
{
    public const short SQL_HANDLE_ENV = 1;
    public const short SQL_HANDLE_DBC = 2;
    public const short SQL_HANDLE_STMT = 3;
    public const int SQL_ATTR_ODBC_VERSION = 200;
    public const int SQL_OV_ODBC3 = 3;
    public const short SQL_NTS = -3;
    public const short SQL_C_CHAR = 1;
    public const short SQL_VARCHAR = 12;
    public const short SQL_C_SLONG = -16;
    public const short SQL_INTEGER = 4;
    public const short SQL_PARAM_INPUT = 1;
}

public partial class Libcomms
{
    public static class __proto { }
    public static class __ODBC2 { }
    public static class __ODBC_DB2 { }
    public static class __iods_h { }
}

public static class __MSxUtil_h { }
public static class __iodsadm_h { }
public static class _SqlScom_h { }

namespace Microsoft._Foundation
{
    public static class PLATFORM { }
}

namespace Microsoft.VisualC
{
    public static class _syscrt1 { }
    public static class _ottx { }
    public static class _open { }
}

namespace Globalinc
{
    public static class _msxvar05h { }
    public static class _msSysSvr_h { }
    public static class __IODSfuncs_h { }
    public static class __iodsfuncs { }
    public static class __arsvr_h { }
}
