/*
 * Renders a chart image for values passed in the query string and writes the resulting HTML, or an
 * "ERROR_OWC: " message, as the whole response. Page_Load reads names (nm, split on ';'), values
 * (val), chart type (tp) and an optional size (wd, hg). It maps the names through
 * GroupCach.ExGetGroupNames and picks one Draw method. Each Draw method builds an OWC_Chart, sets
 * title and axis with AddChart, adds series with tab-separated categories and values, and returns
 * GetChartAsImage. Values use ';' between categories and '-' between two series, e.g. "10;4-2;1".
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

using WFM70.Lib;

namespace WFM70.Conductor
{
	/// <summary>
	/// axChart 대한 요약 설명입니다.
	/// </summary>
	public class axChart : ConBasePage
	{
		#region Web Form 디자이너에서 생성한 코드
		override protected void OnInit(EventArgs e)
		{
			InitializeComponent();
			base.OnInit(e);
		}

		/// <summary>
		///		디자이너 지원에 필요한 메서드입니다.
		///		이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent()
		{
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

        /// <summary>
        /// Sizes used when wd or hg is absent; DrawAgtTimeChart uses its own fixed size instead.
        /// </summary>
        private int m_nDefWidth = 500;
        private int m_nDefHeight = 250;
        
        private void Page_Load(object sender, System.EventArgs e)
		{
			string sReqType = (Request["tp"] != null) ? Request["tp"] : "5";
			string sNames = (Request["nm"] != null) ? Request["nm"] : "None";
			string sValues = (Request["val"] != null) ? Request["val"] : "0";

            if (Request["wd"] != null)
            {
                // Int16.Parse throws on non-numeric text or values above 32767, and this is not
                // inside a try, so such a request fails before any chart is drawn.
                m_nDefWidth = Int16.Parse(Request["wd"]);
            }
            if (Request["hg"] != null)
            {
                m_nDefHeight = Int16.Parse(Request["hg"]);
            }

            string[] arrSplit = sNames.Split(';');
            arrSplit = GroupCach.ExGetGroupNames(CurCenter, ConnectString, arrSplit);
            
			// tp "0" draws the agent time chart, "5" (also the default when tp is absent) the wait
			// call chart, "7" call volume, and any other value the answer ratio and service level
			// chart.
			if(sReqType == "0")      // Agent Time Chart
			{
				Response.Write(DrawAgtTimeChart(string.Join(";", arrSplit), sValues));
			}
			else if(sReqType == "5")	// Wait Call
			{
				Response.Write(DrawChart(sReqType, string.Join(";", arrSplit), sValues));
			}
			else if(sReqType == "7")	// Calls volume
			{
				Response.Write(DrawCallVolumeChart(string.Join(";", arrSplit), sValues));
			}
            else	// Answer ratio & Service level
            {
				Response.Write(DrawAnsSvcChart(string.Join(";", arrSplit), sValues));
			}
		}

		private string DrawCallVolumeChart(string Names, string Values)
		{
			string retHTML = "";

			try
			{
				OWC_Chart chart = new OWC_Chart(m_nDefWidth, m_nDefHeight);
                
				// Chart - Title, type, vertical(min, max)
				string sTitle = "Calls by Split";

				// x 축
				string sCategories = Names.Replace(";", "\t");
                
				// y 축
				int nMaxVal = CalMainUnit(Values);
				chart.AddChart(sTitle, 2, nMaxVal, 999);

				// Series - type, title, label, value
				string[] sVals = Values.Split('-');
				// Exactly one '-' gives two bar series, answered and abandoned; any other count
				// draws only the part before the first '-' as one series.
				if(sVals.Length == 2)
				{
					chart.AddSeries(2, "Answered", sCategories, sVals[0].Replace(";", "\t"));			// 응대콜 그래프
					chart.AddSeries(2, "Abandoned", sCategories, sVals[1].Replace(";", "\t"));          // 포기콜 그래프
				}
				else
				{
					chart.AddSeries(5, "", sCategories, sVals[0].Replace(";", "\t"));
				}
                
				retHTML = chart.GetChartAsImage();
			}
			catch(Exception ex)
			{
				retHTML = "ERROR_OWC: "+ex.Message;
			}

			return retHTML;
		}


		/// <summary>
		/// Returns a tick unit derived from the largest number on either side of '-'. The unit is a
		/// power of ten one digit shorter than the maximum, halved when the maximum divided by it
		/// is under 5. So 120 gives 100, and since 1.2 &lt; 5 the result is 50; 60 gives 10; a
		/// maximum of 9, or values all at most 5, give 5. An empty or non-numeric entry makes
		/// Int16.Parse throw, and the caller's catch returns that as ERROR_OWC.
		/// </summary>
		private int CalMainUnit(string Val)
		{
			string sVals = Val.Replace("-", ";");
			String[] strSPT = sVals.Split(';');
			int nMax = 5;
			int nCurVal = 0;
			double nUnit = 5;
			string sMaxVal = "5";

			for(int i=0, iCount=strSPT.Length; i<iCount; i++)
			{
				nCurVal = Int16.Parse(strSPT[i]);

				if(nCurVal > nMax)
				{
					nMax = nCurVal;
					sMaxVal = strSPT[i];
				}
			}
			
			int divLen = sMaxVal.Length;
			if(sMaxVal.Length > 1) 
			{ 
				divLen--;
				double div = Math.Pow(10, divLen);
				double approVal = (double)nMax/div;
				if(approVal < 5) { div = div/2; }
				nUnit = div;
			}
            
			return (int)nUnit;
		}


		private string DrawAnsSvcChart(string Names, string Values)
		{
			string retHTML = "";

			try
			{
				OWC_Chart chart = new OWC_Chart(m_nDefWidth, m_nDefHeight);
                
				// Chart - Title, type, vertical(min, max)
				string sTitle = "Ans % and Svc Lvl by Split";

				// x 축
				string sCategories = Names.Replace(";", "\t");
                
				// y 축
				chart.AddChart(sTitle, 2, 0, 100);

				// Series - type, title, label, value
				string[] sVals = Values.Split('-');
				if(sVals.Length == 2)
				{
					chart.AddSeries(5, "Ans %", sCategories, sVals[0].Replace(";", "\t"));  // Ans 그래프
					chart.AddSeries(3, "Svc Lvl", sCategories, sVals[1].Replace(";", "\t")); // Svc 그래프
				}
				else
				{
					chart.AddSeries(5, "", sCategories, sVals[0].Replace(";", "\t"));
				}
                
				retHTML = chart.GetChartAsImage();
			}
			catch(Exception ex)
			{
				retHTML = "ERROR_OWC: "+ex.Message;
			}

			return retHTML;
		}


		private string DrawChart(string DataType, string Names, string Values)
		{
			string retHTML = "";

			try
			{
				OWC_Chart chart = new OWC_Chart(m_nDefWidth, m_nDefHeight);
                
				// Chart - Title, type, vertical(min, max)
				string sTitle = "";
				string sValLbl = "";
				int nMaxVal = 999;
				int nMinVal = 0;
				// Types 6 and 7 cap the axis at 100; type 5 and any unknown type use the wait call
				// title, with 5 and 999 as the axis values.
				switch(DataType)
				{
					case "5" :
						sTitle = "Wait Call by Split";
						nMinVal = 5;
						break;
					case "6" :
						sTitle = "Answer Ratio by Split";
						nMaxVal = 100;
						break;
					case "7" :
						sTitle = "Service Level by Split";
						nMaxVal = 100;
						break;
					default :
						sTitle = "Wait Call by Split";
						nMinVal = 5;
						break;
				}
				chart.AddChart(sTitle, 0, nMinVal, nMaxVal);

				// Series - type, title, label, value
				chart.AddSeries(5, sValLbl, Names.Replace(";", "\t"), Values.Replace(";", "\t"));
                
				retHTML = chart.GetChartAsImage();
			}
			catch(Exception ex)
			{
				retHTML = "ERROR_OWC: "+ex.Message;
			}

			return retHTML;
		}


		private string DrawAgtTimeChart(string Names, string Values)
		{
			string retHTML = "";

			try
			{
				// A fixed 130 by 150 size is used here, so wd and hg have no effect on this chart.
				OWC_Chart chart = new OWC_Chart(130, 150);
                
				// Chart - Title, type, vertical(min, max)
				string sTitle = "";
				string sValLbl = "";

				chart.AddChart(sTitle, 2, 0, 999);

				// Series - type, title, label, value
				chart.AddSeries(0, sValLbl, Names.Replace(";", "\t"), Values.Replace(";", "\t"));
                
				retHTML = chart.GetChartAsImage();
			}
			catch(Exception ex)
			{
				retHTML = "ERROR_OWC: "+ex.Message;
			}

			return retHTML;
		}
	}
}
