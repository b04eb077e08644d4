using System;
using System.Web;
using System.Collections;

namespace WFM70
{
	/// <summary>
	/// Summary description for ReportInfo.
	/// </summary>
	public class ReportInfo
	{
		private SortedList m_slReporOptions;
		private string m_sMainTitle;
		private string m_sTargetPage;
		
		/// <summary>
		/// Sting("name=value&name=value&name=value"형태의 문자열)형태의 값을 입력받아 보고서 조건값을 2차원 ARRAY로 변환하여 저장.
		/// </summary>
		public string ReporOptions
		{
			set 
			{
				// Each set adds to the existing options, which are never cleared.
				ConvertToArrayList(value);
			}
		}
		/// <summary>
		/// 보고서 메인 타이틀
		/// </summary>
		public string MainTitle
		{
			get{return m_sMainTitle;}
			set{m_sMainTitle = value;}
		}
		/// <summary>
		/// 보고서를 호출할 실제 ASP페이지
		/// </summary>
		public string TargetPage
		{
			get{return m_sTargetPage;}
			set{m_sTargetPage = value;}
		}

		public ReportInfo()
		{
			m_slReporOptions = new SortedList();
		}

		public SortedList GetReportOptions()
		{
			return m_slReporOptions;
		}

		public string GetOption(string Key)
		{
			string TempValue="";
			
			if(m_slReporOptions.ContainsKey(Key))
			{
				TempValue = m_slReporOptions[Key] as string;
			}
			
			return TempValue;
		}
		
		private void ConvertToArrayList(string ParamString)
		{
			string TokenValueString = ParamString;

			string[] FieldArray = TokenValueString.Split('&');
		
			foreach(string aItem in FieldArray)
			{
				string[] TokenValue = aItem.Split('=');

				// Items without exactly one '=' are dropped, for example "a" or "a=b=c". Values
				// are not URL-decoded.
				if(TokenValue.Length==2)
				{
					// A repeated key throws ArgumentException. Keys are kept sorted.
					m_slReporOptions.Add(TokenValue[0], TokenValue[1]);
				}
			}
		}
		
	}
}
