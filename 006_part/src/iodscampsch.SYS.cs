/*
 * Declares the native functions that the Module partial class calls directly. From libcmt it takes
 * C runtime string, memory, file and time functions; from kernel32, process, file-search and
 * snapshot functions; from odbc32, statement functions; and from ComnIODS, logon, profile, queue,
 * shared-memory and messaging routines. Every declaration carries SuppressUnmanagedCodeSecurity,
 * so calls skip the runtime's code-access security stack walk. Strings pass as sbyte* pointers to
 * null-terminated ANSI text, which fits the C library and the A-suffixed kernel32 functions.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal unsafe partial class Module
{
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int ComnDBLogOut();
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static void Sleep(uint p0);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int ComnDBLogOn(sbyte* p0, sbyte* p1, sbyte* p2);
    
    /// <summary>
    /// time and localtime take int* for time_t, so they depend on this CRT's 32-bit time_t layout,
    /// and localtime returns a pointer into a buffer owned by the C runtime rather than a new
    /// allocation.
    /// </summary>
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static tm* localtime(int* p0);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static int time(int* p0);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int ComnGetPrivateProfileString(sbyte* p0, sbyte* p1, sbyte* p2, 
        sbyte* p3, int p4, sbyte* p5);
    
    /// <summary>
    /// strcpy copies up to and including the terminator with no length check, so the caller must
    /// size the destination.
    /// </summary>
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static sbyte* strcpy(sbyte* p0, sbyte* p1);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static void exit(int p0);
    
    /// <summary>
    /// The sizes for memset and memcpy are uint byte counts, and memcpy does not support
    /// overlapping source and destination regions.
    /// </summary>
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static void* memset(void* p0, int p1, uint p2);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int ComnGetMessageQueue(int p0, int p1, int p2);
    
    /// <summary>
    /// The second argument is a pointer to a pointer, so the callee can hand back an address by
    /// writing through it.
    /// </summary>
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int ComnGetSharedMemory(int p0, sbyte** p1, int p2, int p3);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static uint strlen(sbyte* p0);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int ComnGetPrivateProfileInt(sbyte* p0, sbyte* p1, int p2, 
        sbyte* p3);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static int fclose(_iobuf* p0);
    
    /// <summary>
    /// fopen returns null when the file cannot be opened, and a stream it does return is released
    /// by fclose.
    /// </summary>
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static _iobuf* fopen(sbyte* p0, sbyte* p1);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int CloseHandle(void* p0);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static uint GetLastError();
    
    /// <summary>
    /// On success, CreateProcessA fills _PROCESS_INFORMATION with process and thread handles, which
    /// stay open until passed to CloseHandle.
    /// </summary>
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int CreateProcessA(sbyte* p0, sbyte* p1, _SECURITY_ATTRIBUTES* p2, _SECURITY_ATTRIBUTES* p3, int p4, 
        uint p5, void* p6, sbyte* p7, _STARTUPINFOA* p8, _PROCESS_INFORMATION* p9);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int DeleteFileA(sbyte* p0);
    
    /// <summary>
    /// _access returns 0 when the path exists and allows the requested mode, and -1 otherwise.
    /// </summary>
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static int _access(sbyte* p0, int p1);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int Process32Next(void* p0, tagPROCESSENTRY32* p1);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int TerminateProcess(void* p0, uint p1);
    
    /// <summary>
    /// A handle from OpenProcess is what TerminateProcess needs, and it stays open until
    /// CloseHandle.
    /// </summary>
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static void* OpenProcess(uint p0, int p1, uint p2);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static int stricmp(sbyte* p0, sbyte* p1);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int Process32First(void* p0, tagPROCESSENTRY32* p1);
    
    /// <summary>
    /// The snapshot handle feeds Process32First and then Process32Next, and each fills a
    /// tagPROCESSENTRY32 whose size field must be set before the first call.
    /// </summary>
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static void* CreateToolhelp32Snapshot(uint p0, uint p1);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int FindClose(void* p0);
    
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static int FindNextFileA(void* p0, _WIN32_FIND_DATAA* p1);
    
    /// <summary>
    /// On failure FindFirstFileA returns INVALID_HANDLE_VALUE rather than null; FindNextFileA
    /// continues the same search, and FindClose ends it.
    /// </summary>
    [DllImport("kernel32"), SuppressUnmanagedCodeSecurity]
    public extern static void* FindFirstFileA(sbyte* p0, _WIN32_FIND_DATAA* p1);
    
    /// <summary>
    /// strcmp returns 0 on equality, which is how Get_CAMPAIGN_ACT_WA matches both of its keys.
    /// </summary>
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static int strcmp(sbyte* p0, sbyte* p1);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static int strncmp(sbyte* p0, sbyte* p1, uint p2);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int IodsCampIdx(sbyte* p0);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static void tbncopy(sbyte* p0, sbyte* p1, int p2);
    
    /// <summary>
    /// SQLFetch moves to the next row and fills the bound buffers, returning SQL_NO_DATA once the
    /// rows run out.
    /// </summary>
    [DllImport("odbc32"), SuppressUnmanagedCodeSecurity]
    public extern static short SQLFetch(void* p0);
    
    [DllImport("odbc32"), SuppressUnmanagedCodeSecurity]
    public extern static short SQLBindCol(void* p0, ushort p1, short p2, void* p3, int p4, 
        int* p5);
    
    [DllImport("odbc32"), SuppressUnmanagedCodeSecurity]
    public extern static short SQLFreeStmt(void* p0, ushort p1);
    
    [DllImport("odbc32"), SuppressUnmanagedCodeSecurity]
    public extern static short SQLExecDirect(void* p0, byte* p1, int p2);
    
    /// <summary>
    /// The usual ODBC order is SQLAllocStmt to get a handle through the void** argument, then
    /// SQLExecDirect, SQLBindCol per column, SQLFetch in a loop, and SQLFreeStmt.
    /// </summary>
    [DllImport("odbc32"), SuppressUnmanagedCodeSecurity]
    public extern static short SQLAllocStmt(void* p0, void** p1);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int IodsAgtCampIdx(sbyte* p0, sbyte* p1, sbyte* p2, sbyte* p3);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static void gettimeofday(timeval* p0, timezone* p1);
    
    [DllImport("ComnIODS"), SuppressUnmanagedCodeSecurity]
    public extern static int ComnSendMessage(int p0, sbyte* p1, int p2);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static void* memcpy(void* p0, void* p1, uint p2);
    
    [DllImport("libcmt"), SuppressUnmanagedCodeSecurity]
    public extern static uint _mainCRTStartup();
}
