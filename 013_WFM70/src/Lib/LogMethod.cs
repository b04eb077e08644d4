namespace WFM70.Lib
{
	/// <summary>
	/// LOG_FLAG codes of SMC_ADMIN_LOG written by CommLib.SendLog; Admin_Log shows 1 as [Add],
	/// 2 as [Remove] and 3 as [Update].
	/// </summary>
	public enum LogMethod
	{
		Insert = 1,
		Delete = 2,
		Update = 3
	}
}
