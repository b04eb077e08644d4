using static Microsoft.VisualC._open;
using static Libcomms._001_;
using static SmallDefs;

using T_WORD = System.Int32;
using T_BYTE = System.Int32;
using ULong = System.UInt32;
using UShort = System.UInt16;
using UInt = System.UInt32;

/// <summary>
/// Holds no members in this file; it is imported statically as the shared global scope.
/// </summary>
public partial class __Global
{
}
