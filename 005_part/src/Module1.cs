/*
 * Declares native entry points from the ComnIODS library, the C runtime and kernel32, and adds
 * ClearMem, which clears one field across an array of records. ClearMem reads its record count and
 * records through the pointers s_iIODSCAMPCnt and s_stIODSCAMPData, so both must point at valid
 * memory before it runs.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security;

internal partial class Module
{
    [DllImport("ComnIODS")]
    [SuppressUnmanagedCodeSecurity]
    public static extern int ComnDBLogOut();

    /// <summary>
    /// Every sbyte* or void* argument is a raw pointer, so callers must pass pinned or natively
    /// allocated buffers that stay valid for the whole call.
    /// </summary>
    [DllImport("ComnIODS")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern int ComnGetPrivateProfileString(sbyte* p0, sbyte* p1, sbyte* p2, sbyte* p3, int p4, sbyte* p5);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern sbyte* strcpy(sbyte* p0, sbyte* p1);

    [DllImport("ComnIODS")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern int ComnDBLogOn(sbyte* p0, sbyte* p1, sbyte* p2);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public static extern void exit(int p0);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern void* memset(void* p0, int p1, uint p2);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern int memcmp(void* p0, void* p1, uint p2);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern void* memcpy(void* p0, void* p1, uint p2);

    [DllImport("ComnIODS")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern int ComnGetSharedMemory(int p0, sbyte** p1, int p2, int p3);

    [DllImport("ComnIODS")]
    [SuppressUnmanagedCodeSecurity]
    public static extern int ComnGetMessageQueue(int p0, int p1, int p2);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern uint strlen(sbyte* p0);

    [DllImport("ComnIODS")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern int ComnGetPrivateProfileInt(sbyte* p0, sbyte* p1, int p2, sbyte* p3);

    [DllImport("kernel32")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern int DeleteFileA(sbyte* p0);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public unsafe static extern int _access(sbyte* p0, int p1);

    [DllImport("libcmt")]
    [SuppressUnmanagedCodeSecurity]
    public static extern uint _mainCRTStartup();

    public unsafe static void ClearMem()
    {
	    int		iLp1; 

	    // The count is read through its pointer again on every loop test, so a change to it during
	    // the loop changes how many records are visited.
	    for (iLp1 = 0; iLp1 < *s_iIODSCAMPCnt; iLp1++)
	    {
		    // Only the first character of cEAIFName is compared. A record marked 'D' with lOperID
		    // 5 keeps its lojlnOperID, while a 'D' record with lOperID 0 is cleared.
		    if (*(s_stIODSCAMPData + iLp1)->cEAIFName == 'D' && (s_stIODSCAMPData + iLp1)->lOperID != 0L)
			    continue;

		    (s_stIODSCAMPData + iLp1)->lojlnOperID = 0;
	    }
    }
}
