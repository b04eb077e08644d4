using System;
using System.Runtime.InteropServices;

using static __Global;
using static __IODSGlobal_h;
using static __ODBCInt_h;
using static __ODBCIntc_h;

internal partial class Module
{
    [DllImport("odbc32")]/*! SQLBindParameter                                      !*/
    public static extern unsafe short SQLBindParameter([In] void* p0, [In] ushort p1, [In] short p2, [In] short p3, [In] short p4, [In] ulong p5, [In] short p6, [In] void* p7, [In] long p8, [In] long* p9);

    /// <summary>
    /// Message types: each message is one line, two digits of type then the body.
    /// </summary>
    public const int MSG_CAMP_INFO = 1, MSG_CAMP_STAG = 2, MSG_SVR_ENV = 3, MSG_CAMP_START = 4,
        MSG_SAM_TO_CUST = 5, MSG_CUST_TO_CALL = 6, MSG_CUST_INFO_DEL = 7, MSG_CUST_TO_RLT = 8;

    /// <summary>
    /// Number of the last call result written, read by ResultStructQry.
    /// </summary>
    public static int giResultSeq;

    /// <summary>
    /// What the last move of samples to customers (vSamToCustAct) returned: 0, or -1 when its SQL failed.
    /// </summary>
    public static int giSamToCustRet;

    /// <summary>
    /// Reads the settings (first argument, default iodscampsvr.ini), maps the IODS tables, fills the
    /// device records from the agent records, logs on to the database, then listens on PORT and hands
    /// each message line of each connection to its message procedure.
    /// </summary>
    public unsafe static int Main(string[] args)
    {
        SByte* szIni = (SByte*)Marshal.StringToHGlobalAnsi(args.Length > 0 ? args[0] : "iodscampsvr.ini");
        SByte* szDsn = stackalloc SByte[256];
        SByte* szUid = stackalloc SByte[64];
        SByte* szPwd = stackalloc SByte[64];
        SByte* szSect = (SByte*)Marshal.StringToHGlobalAnsi("DATABASE");
        SByte* szEmpty = (SByte*)Marshal.StringToHGlobalAnsi("");
        SByte* pShm;
        SByte* cBuff = stackalloc SByte[4096];
        WSAData wsa;
        sockaddr_in addr;
        int port, on = 1, len, used, i;
        uint sListen, sClient;

        ComnGetPrivateProfileString(szSect, (SByte*)Marshal.StringToHGlobalAnsi("DSN"), szEmpty, szDsn, 256, szIni);
        ComnGetPrivateProfileString(szSect, (SByte*)Marshal.StringToHGlobalAnsi("UID"), szEmpty, szUid, 64, szIni);
        ComnGetPrivateProfileString(szSect, (SByte*)Marshal.StringToHGlobalAnsi("PWD"), szEmpty, szPwd, 64, szIni);
        port = ComnGetPrivateProfileInt((SByte*)Marshal.StringToHGlobalAnsi("IODSCAMPSVR"), (SByte*)Marshal.StringToHGlobalAnsi("PORT"), 7010, szIni);

        if (ComnGetSharedMemory(SHM_KEY_CAMP_ACT, &pShm, sizeof(SD_CAMPAIGN_ACT_WA_t), 1) != 0)
            return 2;
        gSD_CAMPAIGN_ACT_Wa = (SD_CAMPAIGN_ACT_WA_t*)pShm;
        if (ComnGetSharedMemory(SHM_KEY_IODS_DEV, &pShm, IODSDEV_SHM_SIZE, 1) != 0)
            return 2;
        gIODSCnt = (int*)(pShm + 4);
        gIODSData = pShm + 8;
        if (ComnGetSharedMemory(SHM_KEY_AGT, &pShm, AGT_SHM_SIZE, 1) != 0)
            return 2;
        gAGTCnt = (int*)(pShm + 4);
        gAGTData = pShm + 8;
        SetIODSDevice();

        if (ACDIODSDBLogOn(szDsn, szUid, szPwd) != 0)
        {
            Console.WriteLine("database logon to {0} failed", new string(szDsn));
            ACDIODSDBLogOut();
            return 1;
        }

        WSAStartup(0x0202, &wsa);
        sListen = socket(2 /*AF_INET*/, 1 /*SOCK_STREAM*/, 0);
        setsockopt(sListen, 0xffff /*SOL_SOCKET*/, 4 /*SO_REUSEADDR*/, (SByte*)&on, sizeof(int));
        addr = new sockaddr_in();
        addr.sin_family = 2;
        addr.sin_port = htons((ushort)port);
        addr.sin_addr.S_addr = htonl(0);
        if (bind(sListen, (sockaddr*)&addr, sizeof(sockaddr_in)) != 0 || listen(sListen, 5) != 0)
        {
            Console.WriteLine("listen on port {0} failed: {1}", port, WSAGetLastError());
            ACDIODSDBLogOut();
            return 1;
        }
        Console.WriteLine("listening on port {0}", port);
        for (;;)
        {
            if ((sClient = accept(sListen, null, null)) == 0xffffffff)
                continue;
            used = 0;
            while ((len = recv(sClient, cBuff + used, 4095 - used, 0)) > 0)
            {
                used += len;
                // hands on each complete line; a partial line waits for the next recv
                while ((i = IndexOf(cBuff, used, (SByte)'\n')) >= 0)
                {
                    cBuff[i] = 0;
                    if (i > 0 && cBuff[i - 1] == '\r')
                        cBuff[i - 1] = 0;
                    Console.WriteLine("{0} -> {1}", new string(cBuff), vMsgProc(cBuff));
                    memcpy(cBuff, cBuff + i + 1, (UInt32)(used - i - 1));
                    used -= i + 1;
                }
                if (used == 4095)
                    used = 0;
            }
            closesocket(sClient);
        }
    }

    unsafe static int IndexOf(SByte* P_cBuff, int P_iLen, SByte P_c)
    {
        for (int i = 0; i < P_iLen; i++)
            if (P_cBuff[i] == P_c)
                return i;
        return -1;
    }

    /// <summary>
    /// Hands a message to the procedure of its type (the two leading digits) with the body after
    /// them; -1 for an unknown type.
    /// </summary>
    public unsafe static int vMsgProc(SByte* P_cMsg)
    {
        if (strlen(P_cMsg) < 2)
            return -1;
        switch ((P_cMsg[0] - '0') * 10 + (P_cMsg[1] - '0'))
        {
            case MSG_CAMP_INFO: return vCampInfoMsgProc(P_cMsg + 2);
            case MSG_CAMP_STAG: return vCampStagMsgProc(P_cMsg + 2);
            case MSG_SVR_ENV: return vSvrEnvMsgProc(P_cMsg + 2);
            case MSG_CAMP_START: return vCampStartMsgProc(P_cMsg + 2);
            case MSG_SAM_TO_CUST: return vSamtoCustMsgProc(P_cMsg + 2);
            case MSG_CUST_TO_CALL: return vCusttoCallMsgProc(P_cMsg + 2);
            case MSG_CUST_INFO_DEL: return vCustInfoDelProc(P_cMsg + 2);
            case MSG_CUST_TO_RLT: return vCusttoRltMsgProc(P_cMsg + 2);
        }
        return -1;
    }

    /// <summary>
    /// Allocates the environment, connects to the data source and allocates the statement handle the
    /// server's queries share; 0 on success. ACDIODSDBLogOut releases what was allocated.
    /// </summary>
    public unsafe static int ACDIODSDBLogOn(SByte* P_cDsn, SByte* P_cUid, SByte* P_cPwd)
    {
        void* h;
        if ((SQLAllocHandle(SQL_HANDLE_ENV, null, &h) & ~1) != 0)
            return -1;
        ghEnv = h;
        SQLSetEnvAttr(ghEnv, SQL_ATTR_ODBC_VERSION, (void*)SQL_OV_ODBC3, 0);
        if ((SQLAllocHandle(SQL_HANDLE_DBC, ghEnv, &h) & ~1) != 0)
            return -1;
        ghDbc = h;
        if ((SQLConnect(ghDbc, (byte*)P_cDsn, SQL_NTS, (byte*)P_cUid, SQL_NTS, (byte*)P_cPwd, SQL_NTS) & ~1) != 0)
            return -1;
        if ((SQLAllocHandle(SQL_HANDLE_STMT, ghDbc, &h) & ~1) != 0)
            return -1;
        ghStmt = h;
        return 0;
    }

    /// <summary>
    /// Runs one statement on ghStmt with at most one parameter (a customer id as text, or an int);
    /// 0 on success, -1 on failure or with no connection.
    /// </summary>
    unsafe static int iExecSQL(string P_sSQL, SByte* P_cCustID, int* P_iValue)
    {
        short rc;
        long lInd = SQL_NTS;
        byte* szSQL;

        if (ghStmt == null)
            return -1;
        if (P_cCustID != null)
            SQLBindParameter(ghStmt, 1, SQL_PARAM_INPUT, SQL_C_CHAR, SQL_VARCHAR, 20, 0, P_cCustID, 0, &lInd);
        else if (P_iValue != null)
        {
            lInd = 0;
            SQLBindParameter(ghStmt, 1, SQL_PARAM_INPUT, SQL_C_SLONG, SQL_INTEGER, 0, 0, P_iValue, 0, &lInd);
        }
        szSQL = (byte*)Marshal.StringToHGlobalAnsi(P_sSQL);
        rc = SQLExecDirect(ghStmt, szSQL, SQL_NTS);
        Marshal.FreeHGlobal((IntPtr)szSQL);
        SQLFreeStmt(ghStmt, 3 /*SQL_RESET_PARAMS*/);
        return (rc == 0 || rc == 1 || rc == 100) ? 0 : -1;
    }

    /// <summary>
    /// Campaign information changed: re-reads the IODS campaign table; 1 on success.
    /// </summary>
    public unsafe static int iCampInfoDataHandle(SByte* P_cBuff)
    {
        return ComnGetIodsCampInfo() >= 0 ? 1 : -1;
    }

    /// <summary>
    /// Stage information changed: re-reads the IODS stage (device) table; 0 on success.
    /// </summary>
    public unsafe static int iStagInfoDataHandle(SByte* P_cBuff)
    {
        return ComnGetIodsStagInfo() >= 0 ? 0 : -1;
    }

    /// <summary>
    /// Server environment changed: re-reads it; 0 on success.
    /// </summary>
    public unsafe static int iSvrEnvDataHandle(SByte* P_cBuff)
    {
        return ComnGetIodsSvrEnvInfo() >= 0 ? 0 : -1;
    }

    /// <summary>
    /// A campaign starts: the body holds the centre id (10 characters) and campaign number (10),
    /// blank-padded. Finds or appends its activity slot, keys it and stamps the start time; -1 when
    /// the table is unmapped or full.
    /// </summary>
    public unsafe static int iCampStartDataHandle(SByte* P_cBuff)
    {
        SByte* cCenterID = stackalloc SByte[11];
        SByte* cCampaignNo = stackalloc SByte[11];
        SD_CAMPAIGN_ACT_t* ptCampaignAct;
        int now;

        if (strlen(P_cBuff) < 20)
            return -1;
        tbncopy(cCenterID, P_cBuff, 10);
        ComnRTrim(cCenterID, 10);
        tbncopy(cCampaignNo, P_cBuff + 10, 10);
        ComnRTrim(cCampaignNo, 10);
        if ((ptCampaignAct = (SD_CAMPAIGN_ACT_t*)Get_CAMPAIGN_ACT_WA(cCenterID, cCampaignNo)) == null)
            return -1;
        strcpy(ptCampaignAct->cCenterID, cCenterID);
        strcpy(ptCampaignAct->cCampaignNo, cCampaignNo);
        time(&now);
        ptCampaignAct->lUpdTime = now;
        return 0;
    }

    /// <summary>
    /// The campaign's samples become customers, written to the database; -1 when the database refuses it.
    /// </summary>
    public unsafe static int iSamtoCustDataHandle(SByte* P_cBuff)
    {
        PutCustInfo2DB();
        return giSamToCustRet;
    }

    /// <summary>
    /// The customer (body: customer id) has been handed to a call.
    /// </summary>
    public unsafe static int iCusttoCallDataHandle(SByte* P_cBuff)
    {
        ComnRTrim(P_cBuff, (int)strlen(P_cBuff));
        return iExecSQL("UPDATE IODS_CUST SET CALL_YN = 'Y' WHERE CUST_ID = ?", P_cBuff, null);
    }

    /// <summary>
    /// The customer (body: customer id) is removed from the customer list.
    /// </summary>
    public unsafe static int iCustInfoDelDataHandle(SByte* P_cBuff)
    {
        ComnRTrim(P_cBuff, (int)strlen(P_cBuff));
        return iExecSQL("DELETE FROM IODS_CUST WHERE CUST_ID = ?", P_cBuff, null);
    }

    /// <summary>
    /// The called customers become call results.
    /// </summary>
    public unsafe static int iCusttoRltDataHandle(SByte* P_cBuff)
    {
        CustToResult();
        return 0;
    }

    /// <summary>
    /// Moves the sampled customers into the customer list; 1 writes the move to the database, its
    /// result in giSamToCustRet.
    /// </summary>
    public unsafe static void vSamToCustAct(int P_iDBFlag)
    {
        if (P_iDBFlag != 1)
            return;
        if ((giSamToCustRet = iExecSQL("INSERT INTO IODS_CUST (CUST_ID, CUST_NAME, TEL_NO) SELECT CUST_ID, CUST_NAME, TEL_NO FROM IODS_SAMPLE", null, null)) == 0)
            giSamToCustRet = iExecSQL("DELETE FROM IODS_SAMPLE", null, null);
    }

    /// <summary>
    /// Reads the number of the last call result into giResultSeq; ResultCustInfo numbers on from it.
    /// </summary>
    public unsafe static void ResultStructQry()
    {
        int iSeq = 0;
        long lInd = 0;
        byte* szSQL;

        giResultSeq = 0;
        if (ghStmt == null)
            return;
        szSQL = (byte*)Marshal.StringToHGlobalAnsi("SELECT COALESCE(MAX(RESULT_SEQ), 0) FROM IODS_RESULT");
        SQLBindCol(ghStmt, 1, SQL_C_SLONG, &iSeq, 4, (int*)&lInd);
        if ((SQLExecDirect(ghStmt, szSQL, SQL_NTS) & ~1) == 0 && (SQLFetch(ghStmt) & ~1) == 0)
            giResultSeq = iSeq;
        SQLFreeStmt(ghStmt, 0 /*SQL_CLOSE*/);
        SQLFreeStmt(ghStmt, 2 /*SQL_UNBIND*/);
        Marshal.FreeHGlobal((IntPtr)szSQL);
    }

    /// <summary>
    /// Writes a call result, numbered after giResultSeq, for each called customer and removes those
    /// customers from the list.
    /// </summary>
    public unsafe static void ResultCustInfo()
    {
        int iSeq = giResultSeq;
        if (iExecSQL("INSERT INTO IODS_RESULT (RESULT_SEQ, CUST_ID, CUST_NAME, TEL_NO) SELECT ? + ROW_NUMBER() OVER (ORDER BY CUST_ID), CUST_ID, CUST_NAME, TEL_NO FROM IODS_CUST WHERE CALL_YN = 'Y'", null, &iSeq) == 0)
            iExecSQL("DELETE FROM IODS_CUST WHERE CALL_YN = 'Y'", null, null);
    }
}
