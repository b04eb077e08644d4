/*
 * Calls Windows networking functions in mpr.dll to list network resources and to map or unmap a
 * network share as a local drive. Each operation fills a NETRESOURCE, marshaled as a sequential
 * struct, and passes it to the native function. The int results returned to callers are native
 * error codes, 0 meaning success.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;

namespace WFM70.Lib
{
  public class ServerEnum
  {
    [DllImport("Mpr.dll", EntryPoint = "WNetOpenEnumA")]
    private static extern ErrorCodes WNetOpenEnum(ResourceScope dwScope,
      ResourceType dwType,
      ResourceUsage dwUsage,
      NETRESOURCE p,
      out IntPtr lphEnum);

    [DllImport("Mpr.dll")]
    private static extern ErrorCodes WNetCloseEnum(IntPtr hEnum);

    [DllImport("Mpr.dll", EntryPoint = "WNetEnumResourceA")]
    private static extern ErrorCodes WNetEnumResource(IntPtr hEnum, ref UInt32 lpcCount,
      IntPtr buffer, ref UInt32 lpBufferSize);

    private const Int32 CONNECT_UPDATE_PROFILE = 0x00000001;

    [DllImport("mpr.dll")]
    static extern int WNetAddConnection2(NETRESOURCE lpNetResource, string lpPassword, string lpUserName, int dwFlags);

    [DllImport("mpr.dll")]
    static extern int WNetCancelConnection2(string lpName, int dwFlags, int fForce);

    /// <summary>
    /// Field order must match the native NETRESOURCE structure, because sequential layout maps
    /// fields by position.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    private class NETRESOURCE
    {
      public ResourceScope dwScope = 0;
      public ResourceType dwType = ResourceType.RESOURCETYPE_ANY;
      public ResourceDisplayType dwDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC;
      public ResourceUsage dwUsage = 0;
      public string lpLocalName = null;
      public string lpRemoteName = null;
      public string lpComment = null;
      public string lpProvider = null;
    };

    private enum ErrorCodes
    {
      NO_ERROR = 0,
      ERROR_NO_MORE_ITEMS = 259,
    }

    public ServerEnum()
    {
    }

    private ArrayList EnumerateServers(NETRESOURCE pRsrc,
      ResourceScope scope,
      ResourceType type,
      ResourceUsage usage,
      ResourceDisplayType displayType)
    {
      // One buffer is reused for every entry; with numEntries at 1, each call asks for one
      // resource.
      UInt32 bufSize = 0x4000; //16384 bytes

      IntPtr buf = Marshal.AllocHGlobal((int)bufSize);
      IntPtr ptrEnum = IntPtr.Zero;
      ErrorCodes result;
      UInt32 numEntries = 0x1;
      ArrayList arrNRes = new ArrayList();

      // The usage and displayType arguments are not forwarded; usage goes to the native call as 0.
      result = WNetOpenEnum(scope, type, 0, pRsrc, out ptrEnum);

      if (result == ErrorCodes.NO_ERROR)
      {
        do
        {
          result = WNetEnumResource(ptrEnum, ref numEntries, buf, ref bufSize);

          if (result == ErrorCodes.NO_ERROR)
          {
            // Copies the entry just returned into pRsrc, overwriting it on each pass, and records
            // it as "local^remote", for example "Z:^\\host\share".
            Marshal.PtrToStructure(buf, pRsrc);
            arrNRes.Add(pRsrc.lpLocalName + "^" + pRsrc.lpRemoteName);
          }
          else if (result != ErrorCodes.ERROR_NO_MORE_ITEMS)
          {
            // Any error other than end-of-list stops the loop, so the list holds only the entries
            // read so far.
            break;
          }
        }
        while (result != ErrorCodes.ERROR_NO_MORE_ITEMS);

        WNetCloseEnum(ptrEnum);
      }

      // Freed whether or not the enumeration could be opened.
      Marshal.FreeHGlobal(buf);

      return arrNRes;
    }

    public ArrayList GetNDrives(ResourceScope scope,
      ResourceType type,
      ResourceUsage usage,
      ResourceDisplayType displayType)
    {
      NETRESOURCE nr = new NETRESOURCE();
      return EnumerateServers(nr, scope, type, usage, displayType);
    }

    public int DisconnDriver(string sDrv)
    {
      // Returns the native error code; a force value of 0 means the call does not break a
      // connection that has open files.
      return WNetCancelConnection2(sDrv, ServerEnum.CONNECT_UPDATE_PROFILE, 0);
    }

    public int ConnDriver(string sDrvName, string sPath, string sID, string sPw)
    {
      // A single trailing backslash is dropped, so "\\host\share\" becomes "\\host\share".
      if (sPath.EndsWith("\\"))
        sPath = sPath.Substring(0, sPath.Length - 1);
      // CONNECT_UPDATE_PROFILE asks Windows to remember the mapping in the user profile.
      int flags = ServerEnum.CONNECT_UPDATE_PROFILE;

      NETRESOURCE ns = new NETRESOURCE();

      ns.lpRemoteName = sPath;
      ns.lpLocalName = sDrvName;
      ns.dwType = ResourceType.RESOURCETYPE_DISK;
      ns.dwDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE;
      ns.dwScope = ResourceScope.RESOURCE_GLOBALNET;
      ns.dwUsage = ResourceUsage.RESOURCEUSAGE_CONNECTABLE;
      ns.lpComment = "";
      ns.lpProvider = "";

      return WNetAddConnection2(ns, sPw, sID, flags);
    }
  }
}
