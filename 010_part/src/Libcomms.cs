/*
 * Adds an empty nested class _001_ to Libcomms. Because it has no members, the using static
 * imports of it in other files bring nothing into scope.
 */
using System;
using static Libcomms.__iods_h;
using static SmallDefs;

using static __IODSGlobal_h;
using static Microsoft.VisualC._syscrt1;
using static __ODBCIntc_h;
using static __Global;

using static Microsoft._Foundation.PLATFORM;
using static Globalinc.__IODSfuncs_h;
using static Microsoft.VisualC._ottx;
using static __ODBCInt_h;

using T_WORD = System.Int32;
using T_BYTE = System.Int32;
using ULong = System.UInt32;
using UShort = System.UInt16;
using UInt = System.UInt32;

public partial class Libcomms
{
    public class _001_
    {
    }
}
