/*
 * Declares the native entry points this module calls from the Windows kernel, Winsock, the C
 * runtime, ODBC and ComnIODS, and adds thin routines on top of them. The message procedures each
 * pass a raw buffer to a matching data handler and return its status. Two helpers chain other
 * routines, and the log-out routine releases the shared ODBC handles from child to parent. The
 * shared-table routines copy, clear and compare zero-terminated byte strings with memcpy, memset
 * and strcmp from this list.
 */
using System;
using System.Runtime;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using Microsoft.Win32;

using static __Global;  //Global.h
using static SmallDefs;
using static Microsoft._Foundation.PLATFORM;
using static Globalinc._msxvar05h;
using static Globalinc._msSysSvr_h;
using static __IODSGlobal_h;
using static Libcomms.__proto;
using static __ODBCInt_h;
using static __MSxUtil_h;
using static Libcomms._001_;
using static __iodsadm_h;
using static Globalinc.__IODSfuncs_h;
using static Globalinc.__iodsfuncs;

using static Microsoft.VisualC._syscrt1;
using static Libcomms._009_;

using static __ODBCIntc_h;
using static Libcomms.__ODBC2;

using T_WORD = System.Int32;
using T_BYTE = System.Int32;
using ULong = System.UInt32;
using UShort = System.UInt16;
using UInt = System.UInt32;

internal partial class Module
{
    /// <summary>
    /// p0 is the mapping handle, p1 the access, p2 and p3 the high and low halves of the offset,
    /// and p4 the byte count, where 0 maps to the end. A null return means failure.
    /// OpenFileMappingA below opens only an existing named mapping and returns null otherwise.
    /// </summary>
    [DllImport("kernel32")]/*! MapViewOfFile                                        !*/
    public static extern unsafe void* MapViewOfFile([In] void* p0,[In] UInt p1,[In] UInt p2,[In] UInt p3,[In] UInt p4);
    //! OpenFileMappingA !!
    [DllImport("kernel32")]
    public static extern unsafe void* OpenFileMappingA([In] UInt p0,[In] Int32 p1,[In] SByte* p2);
    //! DeleteCriticalSection !!
    [DllImport("kernel32")]
    public static extern unsafe void DeleteCriticalSection([In] _RTL_CRITICAL_SECTION* p0);
    //! CloseHandle !!
    [DllImport("kernel32")]
    public static extern unsafe int CloseHandle([In] void* p0);
    //! Sleep !!
    [DllImport("kernel32")]
    public static extern void Sleep([In] UInt p0);
    //! CreateProcessA !!
    [DllImport("kernel32")]
    public static extern unsafe int CreateProcessA([In] SByte* p0,[In] SByte* p1,[In] _SECURITY_ATTRIBUTES* p2,[In] _SECURITY_ATTRIBUTES* p3,[In] Int32 p4,[In] UInt p5,[In] void* p6,[In] SByte* p7,[In] _STARTUPINFOA* p8,[In] _PROCESS_INFORMATION* p9);

    /// <summary>
    /// Returns 0 on success and -1 on failure, with the reason from WSAGetLastError.
    /// </summary>
    [DllImport("ws2_32")]/*! closesocket                                         !*/
    public static extern int closesocket([In] uint p0);

    /// <summary>
    /// Must be read right after the failing call, because later calls on the thread can overwrite
    /// it.
    /// </summary>
    [DllImport("kernel32")]/*! GetLastError                                        !*/
    public static extern UInt GetLastError();

    [DllImport("ws2_32")]/*! inet_ntoa                                            !*/
    public static extern unsafe SByte* inet_ntoa([In] in_addr p0);

    /// <summary>
    /// Blocks until a client connects, then returns a new socket; p2 holds the size of p1 on entry
    /// and the used size on return. On failure it returns 0xFFFFFFFF.
    /// </summary>
    [DllImport("ws2_32")]/*! accept                                               !*/
    public static extern unsafe uint accept([In] uint p0, [In] sockaddr* p1, [In] Int32* p2);

    /// <summary>
    /// Fills a tm buffer shared with later calls, so read its fields before calling again.
    /// </summary>
    [DllImport("libcmt")]/*! localtime                                            !*/
    public static extern unsafe tm* localtime([In] Int32* p0);

    /// <summary>
    /// Returns seconds since the Unix epoch and also stores them through p0 when p0 is not null.
    /// </summary>
    [DllImport("libcmt")]/*! time                                                 !*/
    public static extern unsafe Int32 time([In] Int32* p0);

    /// <summary>
    /// Needs a bound socket; p1 caps the queue of connections not yet accepted, and accept works
    /// only after this.
    /// </summary>
    [DllImport("ws2_32")]/*! listen                                               !*/
    public static extern int listen([In] uint p0, [In] Int32 p1);

    /// <summary>
    /// The port and address in p1 must already be in network byte order, as produced by htons and
    /// htonl.
    /// </summary>
    [DllImport("ws2_32")]/*! bind                                                 !*/
    public static extern unsafe int bind([In] uint p0, [In] sockaddr* p1, [In] Int32 p2);

    /// <summary>
    /// On little-endian x86, port 8080 (0x1F90) becomes 0x901F.
    /// </summary>
    [DllImport("ws2_32")]/*! htons                                                !*/
    public static extern ushort htons([In] ushort p0);

    /// <summary>
    /// On little-endian hardware, 0x7F000001 becomes 0x0100007F.
    /// </summary>
    [DllImport("ws2_32")]/*! htonl                                                !*/
    public static extern uint htonl([In] uint p0);

    /// <summary>
    /// The option value is passed as bytes with its size, so an int option needs p4 = 4.
    /// </summary>
    [DllImport("ws2_32")]/*! setsockopt                                           !*/
    public static extern unsafe int setsockopt([In] uint p0,[In] int p1,[In] int p2,[In] SByte* p3,[In] int p4);

    /// <summary>
    /// Fails with an invalid socket until WSAStartup has succeeded.
    /// </summary>
    [DllImport("ws2_32")]/*! socket                                               !*/
    public static extern uint socket([In] int p0, [In] int p1, [In] int p2);

    /// <summary>
    /// Must succeed before any other Winsock call; the major version sits in the low byte, so
    /// 0x0202 asks for 2.2. Returns 0 on success.
    /// </summary>
    [DllImport("ws2_32")]/*! WSAStartup                                           !*/
    public static extern unsafe int WSAStartup([In] UShort p0, [In] WSAData* p1);

    /// <summary>
    /// Returns the byte count, 0 when the peer closed, or -1 on error. The data is not
    /// zero-terminated, and one call may return only part of what was sent.
    /// </summary>
    [DllImport("ws2_32")]/*! recv                                                 !*/
    public static extern unsafe int recv([In] uint p0, [In] SByte* p1, [In] int p2, [In] int p3);

    [DllImport("ws2_32")]/*! WSAGetLastError                                      !*/
    public static extern int WSAGetLastError();

    [DllImport("kernel32")]/*! GetCurrentThreadId                                   !*/
    public static extern UInt GetCurrentThreadId();

    [DllImport("libcmt")]/*! system                                               !*/
    public static extern unsafe int system([In] SByte* p0);

    /// <summary>
    /// Reads at most p1 - 1 characters, keeps the newline and always adds a zero; with p1 = 10 a
    /// 20-character line arrives in pieces of 9. Returns null at end of file.
    /// </summary>
    [DllImport("libcmt")]/*! fgets                                                !*/
    public static extern unsafe SByte* fgets([In] SByte* p0,[In] int p1,[In] _iobuf* p2);

    /// <summary>
    /// Returns 0 on success; it fails instead of overwriting when the new name already exists.
    /// </summary>
    [DllImport("libcmt")]/*! rename                                               !*/
    public static extern unsafe int rename([In] SByte* p0, [In] SByte* p1);

    [DllImport("libcmt")]/*! _write                                               !*/
    public static extern unsafe int _write([In] int p0, [In] void* p1, [In] UInt p2);

    /// <summary>
    /// p0 needs room for both strings plus one terminator.
    /// </summary>
    [DllImport("libcmt")]/*! strcat                                               !*/
    public static extern unsafe SByte* strcat([In] SByte* p0, [In] SByte* p1);

    /// <summary>
    /// Returns the bytes read, 0 at end of file or -1; fewer than p2 bytes can arrive before the
    /// end.
    /// </summary>
    [DllImport("libcmt")]/*! _read                                                !*/
    public static extern unsafe int _read([In] int p0, [In] void* p1, [In] UInt p2);

    [DllImport("libcmt")]/*! _close                                               !*/
    public static extern int _close([In] int p0);

    [DllImport("libcmt")]/*! write                                                !*/
    public static extern unsafe int write([In] int p0, [In] void* p1, [In] UInt p2);

    [DllImport("ComnIODS")]/*! GetCurTime                                           !*/
    public static extern unsafe void GetCurTime([In] int p0,[In] int p1,[In] SByte p2,[In] SByte* p3);

    /// <summary>
    /// Returns 0 once no entries remain in the snapshot.
    /// </summary>
    [DllImport("kernel32")]/*! Process32Next                                       !*/
    public static extern unsafe int Process32Next([In] void* p0, [In] tagPROCESSENTRY32* p1);

    /// <summary>
    /// Ignores letter case, so "ab" and "AB" compare as 0.
    /// </summary>
    [DllImport("libcmt")]/*! stricmp                                               !*/
    public static extern unsafe int stricmp([In] SByte* p0, [In] SByte* p1);

    /// <summary>
    /// The size field of the entry must hold the structure size before this call, or it fails.
    /// </summary>
    [DllImport("kernel32")]/*! Process32First                                      !*/
    public static extern unsafe int Process32First([In] void* p0, [In] tagPROCESSENTRY32* p1);

    /// <summary>
    /// Failure returns INVALID_HANDLE_VALUE (-1), not null; a valid handle is closed with
    /// CloseHandle.
    /// </summary>
    [DllImport("kernel32")]/*! CreateToolhelp32Snapshot                            !*/
    public static extern unsafe void* CreateToolhelp32Snapshot([In] UInt p0, [In] UInt p1);

    /// <summary>
    /// Mode 0 tests existence, 2 write, 4 read and 6 both; returns 0 if allowed, else -1.
    /// </summary>
    [DllImport("libcmt")]     /*! _access                                             !*/
    public static extern  unsafe int _access([In] SByte* p0, [In] int p1);

    /// <summary>
    /// Ends the process at once with exit code p1 and lets it run no cleanup; the handle needs
    /// terminate rights.
    /// </summary>
    [DllImport("kernel32")]/*! TerminateProcess                                     !*/
    public static extern unsafe int TerminateProcess([In] void* p0, [In] UInt p1);

    /// <summary>
    /// Opens process ID p2 with the rights in p0; a nonzero p1 lets child processes inherit the
    /// handle. Returns null on failure.
    /// </summary>
    [DllImport("kernel32")]/*! OpenProcess                                          !*/
    public static extern unsafe void* OpenProcess([In] UInt p0, [In] int p1, [In] UInt p2);

    /// <summary>
    /// Ends the session; the handle stays allocated until SQLFreeHandle.
    /// </summary>
    [DllImport("odbc32")]/*! SQLDisconnect                                         !*/
    public static extern unsafe short SQLDisconnect([In] void *p0);

    /// <summary>
    /// Each of the data source name, user and password is followed by its length, where SQL_NTS
    /// (-3) marks a zero-terminated string. Return values 0 and 1 both mean connected.
    /// </summary>
    [DllImport("odbc32")]/*! SQLConnect                                            !*/
    public static extern unsafe short SQLConnect([In] void* p0, [In] byte* p1, [In] short p2, [In] byte* p3, [In] short p4, [In] byte* p5, [In] short p6);

    /// <summary>
    /// A connection must be disconnected first, or this returns a function sequence error.
    /// </summary>
    [DllImport("odbc32")]/*! SQLFreeHandle                                         !*/
    public static extern unsafe short SQLFreeHandle(short p0, void* p1);

    /// <summary>
    /// SQL_ATTR_ODBC_VERSION must be set on the environment before any connection handle is
    /// allocated from it.
    /// </summary>
    [DllImport("odbc32")]/*! SQLSetEnvAttr                                         !*/
    public static extern unsafe short SQLSetEnvAttr([In] void* p0, [In] int p1, [In] void* p2, [In] int p3);

    /// <summary>
    /// Allocates a handle of type p0 under parent p1 and writes it through p2; the environment
    /// handle takes a null parent.
    /// </summary>
    [DllImport("odbc32")]/*! SQLAllocHandle                                        !*/
    public static extern unsafe short SQLAllocHandle(short p0, void* p1, void** p2);

    [DllImport("odbc32")]/*! SQLGetDiagField                                       !*/
    public static extern unsafe short SQLGetDiagField([In] short p0, [In] void* p1, [In] short p2, [In] short p3, [In] void* p4, [In] short p5, [In] short* p6);

    /// <summary>
    /// Records are numbered from 1; step the number up until the call returns SQL_NO_DATA (100).
    /// </summary>
    [DllImport("odbc32")]/*! SQLGetDiagRec                                         !*/
    public static extern unsafe short SQLGetDiagRec([In] short p0, [In] void* p1, [In] short p2, [In] byte* p3, [In] int* p4, [In] byte* p5, [In] short p6, [In] short* p7);

    /// <summary>
    /// p1 = 0 closes the cursor, 1 frees the statement, 2 unbinds columns and 3 resets parameters.
    /// </summary>
    [DllImport("odbc32")]/*! SQLFreeStmt                                           !*/
    public static extern unsafe short SQLFreeStmt([In] void* p0, [In] ushort p1);

    /// <summary>
    /// Unlike SQLFreeStmt with option 0, this fails when no cursor is open.
    /// </summary>
    [DllImport("odbc32")]/*! SQLCloseCursor                                        !*/
    public static extern unsafe short SQLCloseCursor([In] void* p0);

    /// <summary>
    /// Returns SQL_NO_DATA (100) after the last row and fills the bound buffers otherwise.
    /// </summary>
    [DllImport("odbc32")]/*! SQLFetch                                              !*/
    public static extern unsafe short SQLFetch([In] void* p0);

    /// <summary>
    /// Columns count from 1; later SQLFetch calls write through p3 and p5, so both must stay valid
    /// and unmoved until unbound. p5 receives -1 for a NULL value.
    /// </summary>
    [DllImport("odbc32")]/*! SQLBindCol                                            !*/
    public static extern unsafe short SQLBindCol([In] void* p0, [In] ushort p1, [In] short p2, [In] void* p3, [In] int p4, [In] int* p5);

    [DllImport("odbc32")]/*! SQLAllocStmt                                          !*/
    public static extern unsafe short SQLAllocStmt([In] void* p0, void** p1);

    /// <summary>
    /// p2 is the text length or SQL_NTS.
    /// </summary>
    [DllImport("odbc32")]/*! SQLExecDirect                                         !*/
    public static extern unsafe short SQLExecDirect([In] void* p0, [In] byte* p1, [In] Int32 p2);

    /// <summary>
    /// Points at errno for the calling thread.
    /// </summary>
    [DllImport("libcmt")]/*! _errno                                               !*/
    public static extern unsafe int* _errno();

    /// <summary>
    /// Returns null on failure, with the reason in errno.
    /// </summary>
    [DllImport("libcmt")]/*! fopen                                                !*/
    public static extern unsafe _iobuf* fopen([In] SByte* p0, [In] SByte* p1);

    /// <summary>
    /// Writes the string without its terminator and adds no newline.
    /// </summary>
    [DllImport("libcmt")]/*! fputs                                                !*/
    public static extern unsafe int fputs([In] SByte* p0, [In] _iobuf* p1);

    [DllImport("libcmt")]/*! fclose                                               !*/
    public static extern unsafe int fclose([In] _iobuf* p0);

    [DllImport("ComnIODS")]/*! IodsCampIdx                                          !*/
    public static extern unsafe int IodsCampIdx([In] SByte* p0);

    /// <summary>
    /// Stops at p2 bytes or at a zero, so "ABCD" and "ABXY" with p2 = 2 give 0.
    /// </summary>
    [DllImport("libcmt")]/*! strncmp                                              !*/
    public static extern unsafe int strncmp([In] SByte* p0,[In] SByte* p1,[In] UInt p2);

    /// <summary>
    /// Returns 0 only for identical strings, which is the test the campaign lookup applies to both
    /// keys.
    /// </summary>
    [DllImport("libcmt")]/*! strcmp                                               !*/
    public static extern unsafe int strcmp([In] SByte *p0,[In] SByte* p1);

    [DllImport("ComnIODS")]/*! ComnRTrim                                            !*/
    public static extern unsafe SByte* ComnRTrim([In] SByte* p0, [In] int p1);

    /// <summary>
    /// Pads a short source with zeros, but a source of p2 bytes or more leaves no terminator.
    /// </summary>
    [DllImport("libcmt")]/*! strncpy                                              !*/
    public static extern unsafe SByte* strncpy([In] SByte* p0,[In] SByte* p1,[In] UInt p2);

    [DllImport("ComnIODS")]/*! tbcopy                                               !*/
    public static extern unsafe void tbcopy([In] SByte* p0,[In] SByte* p1,[In] int p2);

    /// <summary>
    /// Zero bytes do not stop the comparison.
    /// </summary>
    [DllImport("libcmt")]/*! memcmp                                               !*/
    public static extern unsafe int memcmp([In] void* p0, [In] void* p1, [In] UInt p2);

    /// <summary>
    /// The ranges must not overlap; SetIODSDevice uses this to copy 8-byte fields.
    /// </summary>
    [DllImport("libcmt")]/*! memcpy                                               !*/
    public static extern unsafe void* memcpy([In] void *p0, [In] void *p1, [In] UInt p2);

    [DllImport("ComnIODS")]/*! tbncopy                                              !*/
    public static extern unsafe void tbncopy([In] SByte* p0,[In] SByte* p1,[In] int p2);

    /// <summary>
    /// The owning thread may enter again, but it must leave once for each entry.
    /// </summary>
    [DllImport("kernel32")]/*! EnterCriticalSection                               !*/
    public static extern unsafe void EnterCriticalSection([In] _RTL_CRITICAL_SECTION *p0);

    [DllImport("libcmt")]/*! abs                                                  !*/
    public static extern int abs([In] int p0);

    /// <summary>
    /// Stops at the first non-digit, so "12ab" gives 12 and "ab" gives 0; overflow is not reported.
    /// </summary>
    [DllImport("libcmt")]/*! atoi                                                 !*/
    public static extern unsafe int atoi([In] SByte* p0);

    /// <summary>
    /// p0 needs strlen(p0) + p2 + 1 bytes.
    /// </summary>
    [DllImport("libcmt")]/*! strncat                                              !*/
    public static extern unsafe SByte* strncat([In] SByte* p0,[In] SByte* p1,[In] UInt p2);

    /// <summary>
    /// Must run before the first Enter; DeleteCriticalSection may run only after no thread uses the
    /// section.
    /// </summary>
    [DllImport("kernel32")]/*! InitializeCriticalSection                          !*/
    public static extern unsafe void InitializeCriticalSection([In] _RTL_CRITICAL_SECTION *p0);

    [DllImport("kernel32")]/*! LeaveCriticalSection                               !*/
    public static extern unsafe void LeaveCriticalSection([In] _RTL_CRITICAL_SECTION *p0);

    [DllImport("ComnIODS")]/*! ComnDBLogOut                                       !*/
    public static extern int ComnDBLogOut();

    [DllImport("ComnIODS")]/*! SockClientSend                                    !*/
    public static extern unsafe int SockClientSend([In] SByte* p0, [In] int p1, [In] SByte* p2, [In] int p3);

    [DllImport("ComnIODS")]/*! ComnGetPrivateProfileInt                          !*/
    public static extern unsafe int ComnGetPrivateProfileInt([In] SByte* p0, [In] SByte* p1, [In] int p2, [In] SByte* p3);

    [DllImport("ComnIODS")]/*! ComnGetSharedMemory                               !*/
    public static extern unsafe int ComnGetSharedMemory([In] int p0, [In] SByte** p1, [In] int p2, [In] int p3);

    [DllImport("libcmt")]/*! strlen                                               !*/
    public static extern unsafe UInt strlen([In] SByte* p0);

    /// <summary>
    /// Returns 0 on failure, for example when the file is missing or open elsewhere.
    /// </summary>
    [DllImport("kernel32")]/*! DeleteFileA                                        !*/
    public static extern unsafe int DeleteFileA([In] SByte* p0);

    /// <summary>
    /// Fills with the low byte of p1; SetIODSDevice clears each 835-byte record with it.
    /// </summary>
    [DllImport("libcmt")]/*! memset                                               !*/
    public static extern unsafe void *memset([In] void *p0, [In] int p1,[In] UInt p2);

    /// <summary>
    /// Runs atexit handlers and flushes CRT streams, then ends the process without returning.
    /// </summary>
    [DllImport("libcmt")]/*! exit                                                 !*/
    public static extern void exit([In] int p0);

    [DllImport("ComnIODS")]/*! ComnGetIodsCampInfo                               !*/
    public static extern int ComnGetIodsCampInfo();

    [DllImport("ComnIODS")]/*! ComnGetIodsNodeInfo                               !*/
    public static extern int ComnGetIodsNodeInfo();

    /// <summary>
    /// p0 must hold p1 and its terminator, and the two ranges must not overlap.
    /// </summary>
    [DllImport("libcmt")]/*! strcpy                                               !*/
    public static extern unsafe SByte* strcpy([In] SByte* p0, [In] SByte* p1);

    [DllImport("ComnIODS")]/*! ComnGetPrivateProfileString                       !*/
    public static extern unsafe int ComnGetPrivateProfileString([In] SByte* p0, [In] SByte* p1,  [In] SByte* p2, [In] SByte* p3,  [In] int p4,  [In] SByte* p5);

    [DllImport("ComnIODS")]/*! ComnDBLogOn                                       !*/
    public static extern unsafe int ComnDBLogOn([In] SByte* p0, [In] SByte* p1, [In] SByte* p2);

    [DllImport("ComnIODS")]/*! ComnGetIodsStagInfo                               !*/
    public static extern int ComnGetIodsStagInfo();

    [DllImport("ComnIODS")]/*! ComnGetIodsSvrEnvInfo                             !*/
    public static extern int ComnGetIodsSvrEnvInfo();

    [DllImport("libcmt")]/*! main                                                 !*/
    public static extern UInt _mainCRTStartup();


    #region INEOUT
    /// <summary>
    /// A handler result of 1 becomes 0, and any other result passes unchanged: 1 gives 0, 0 gives 0
    /// and -1 gives -1. The other procedures below return their handler's result as it is.
    /// </summary>
    public unsafe static int vCampInfoMsgProc(SByte* P_cBuff)
    {
        int     ret;

        if ((ret = iCampInfoDataHandle(P_cBuff)) == 1)
            return(0);
        return(ret);
    }

    public unsafe static int vCampStagMsgProc(SByte* P_cBuff)
    {
        int     ret;

        ret = iStagInfoDataHandle(P_cBuff);
        return(ret);
    }

    public unsafe static int vSvrEnvMsgProc(SByte* P_cBuff)
    {
        int     ret;

        ret = iSvrEnvDataHandle(P_cBuff);
        return(ret);
    }
    public unsafe static int vCampStartMsgProc(SByte* P_cBuff)
    {
        int     ret;

        ret = iCampStartDataHandle(P_cBuff);
        return(ret);
    }

    public unsafe static int vSamtoCustMsgProc(SByte* P_cBuff)
    {
        int     ret;

        ret = iSamtoCustDataHandle(P_cBuff);
        return(ret);
    }

    public unsafe static int vCusttoCallMsgProc(SByte* P_cBuff)
    {
        int     ret;

        ret = iCusttoCallDataHandle(P_cBuff);
        return(ret);
    }

    public unsafe static int vCustInfoDelProc(SByte* P_cBuff)
    {
        int     ret;

        ret = iCustInfoDelDataHandle(P_cBuff);
        return(ret);
    }

    public unsafe static int vCusttoRltMsgProc(SByte* P_cBuff)
    {
        int     ret;

        ret = iCusttoRltDataHandle(P_cBuff);
        return(ret);
    }

    #endregion

    public static void PutCustInfo2DB()
    {
        vSamToCustAct(1);
    }

    #region CUSTOMER

    /// <summary>
    /// Runs ResultStructQry before ResultCustInfo on each call and passes nothing between them.
    /// </summary>
    public static void CustToResult()
    {
        ResultStructQry();
        ResultCustInfo();
    }

    #endregion
    #region OLD_DATABASE

    /// <summary>
    /// Frees the statement handle, then disconnects, then frees the connection and then the
    /// environment. ODBC refuses to free a connected connection or an environment that still has
    /// connections. Each step is skipped when its handle is null, so the routine also works after a
    /// log-on that stopped partway.
    /// </summary>
    public unsafe static void ACDIODSDBLogOut()
    {
        if (ghStmt != null)
            SQLFreeHandle(SQL_HANDLE_STMT, ghStmt);
        if (ghDbc != null)
            SQLDisconnect(ghDbc);
        if (ghDbc != null)
            SQLFreeHandle(SQL_HANDLE_DBC, ghDbc);
        if (ghEnv != null)
            SQLFreeHandle(SQL_HANDLE_ENV, ghEnv);
    }

    #endregion
}
