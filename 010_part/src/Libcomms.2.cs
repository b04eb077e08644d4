/*
 * Adds an empty nested class _009_ to the partial class Libcomms. The using static imports and the
 * type aliases apply only within this file, and T_BYTE names a 32-bit integer, not a byte.
 */
using System;
using Microsoft.Win32;
using static SmallDefs;
using static Globalinc._msxvar05h;
using static Libcomms.__proto;
using static __MSxUtil_h;
using static __ODBCInt_h;
using static __Global;
using static Microsoft._Foundation.PLATFORM;
using static Globalinc._msSysSvr_h;
using static Microsoft.VisualC._syscrt1;
using static Globalinc.__IODSfuncs_h;
using static Globalinc.__iodsfuncs;
using static Libcomms.__ODBC2;
using static Libcomms.__ODBC_DB2;
using static __iodsadm_h;
using static __IODSGlobal_h;
using static Libcomms._001_;

using static Libcomms.__iods_h;
using static Microsoft.VisualC._ottx;

using T_WORD = System.Int32;
using T_BYTE = System.Int32;
using ULong = System.UInt32;
using UShort = System.UInt16;
using UInt = System.UInt32;

public partial class Libcomms
{
    /// <summary>
    /// Has no members, so a using static import of this class brings nothing into scope.
    /// </summary>
    public class _009_
    {
    }
}
