internal unsafe partial class Module
{
    /// <summary>
    /// WrapupClearProcessing runs on every call, but iUpdateCampMoni runs only when vd is a
    /// multiple of 10, so with vd cycling 1 to 10 it fires once per ten calls.
    /// </summary>
    public static void ProcessEverySec() {
		if(vd % 10 == 0)
			iUpdateCampMoni();
		WrapupClearProcessing();
		vd = vd + 1;
		if(vd > 10)
			vd = 1;
	}
	public static unsafe sbyte* Get_CAMPAIGN_ACT_WA(sbyte* szCenterID, sbyte* szCampaignNo) {
		var iCnt = 0;
		SD_CAMPAIGN_ACT_t *ptCampaignAct = null;

		if(gSD_CAMPAIGN_ACT_Wa == null)
			return null;

		// The block holds its used count at byte 4 and its records from byte 8, and a count above
		// 300 is clamped back.
		iCnt = *(int*)(((byte*)gSD_CAMPAIGN_ACT_Wa) + 4); // Used_cnt
		if(iCnt >= 300) { /* MAX_INSTANCE 300 이상이면 MAX_INSTANCE로 수정 */
			*(int*)(((byte*)gSD_CAMPAIGN_ACT_Wa) + 4) = 300;
			iCnt = 300;
		}
		for(var i = 0; i < iCnt; i++) {
			ptCampaignAct = (SD_CAMPAIGN_ACT_t*)((byte*)gSD_CAMPAIGN_ACT_Wa + 8 + i*sizeof(SD_CAMPAIGN_ACT_t)); 
			if(strcmp(szCenterID, ptCampaignAct->szCenterId) == 0 && strcmp(szCampaignNo, ptCampaignAct->szCampaignNo) == 0) { 

				return (sbyte*)ptCampaignAct;
			}
		}

		/* Pointer 할당 및 Used_Cnt::INT Member 증가*/
		if(iCnt+1 < 300) { /* MAX_INSTANCE 300 이하이면 추가 */
			*(int*)(((byte*)gSD_CAMPAIGN_ACT_Wa) + 4) = *(int*)(((byte*)gSD_CAMPAIGN_ACT_Wa) + 4) + 1;
			// For example, a count of 298 returns slot 298 and stores 299, while a count of 299
			// returns null.
			return (sbyte*)gSD_CAMPAIGN_ACT_Wa + 8 + iCnt * sizeof(SD_CAMPAIGN_ACT_t);
		}
			
		return null;
	}
}
