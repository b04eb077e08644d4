/*
 * Builds a chart with the Office Web Components ChartSpace and renders it to a PNG, which the
 * browser fetches through OWC_Handler. Callers use AddChart first, then AddSeries once per series,
 * then GetChartAsImage. AddSeries always works on the chart at index 0 of the ChartSpace.
 */
using System;
using System.Web;
using OWC11;

namespace WFM70.Lib
{
	/// <summary>
	/// chart 기능을 제공하기 위한 클래스 선언
	/// </summary>
	public class OWC_Chart
	{
		private int m_nChartWidth;
		private int m_nChartHeight;
		private ChartSpace m_oChartSpace;		
		
		public OWC_Chart(int ChartWidth, int ChartHeight)
		{
			m_nChartWidth = ChartWidth;
			m_nChartHeight = ChartHeight;

			m_oChartSpace = new ChartSpaceClass();			
		}
		/// <summary>
		/// 차트를 설정
		/// </summary>
		/// <param name="ChartTitle">차트 Title</param>
		/// <param name="LegendPos">Legend Position(None,Left,Right,Top,Bottom)</param>
		/// <param name="MajorUnit">스케일 Major Unit</param>
		/// <param name="MaxScale">스케일 Max</param>
		public void AddChart(string ChartTitle, int LegendPos, int MajorUnit, int MaxScale)
		{
			ChChart oChart;
			oChart = m_oChartSpace.Charts.Add(0);

			/// position : 0(None),1(Left),2(Right),3(Top),4(Bottom)
			if(LegendPos == 0)
			{
				oChart.HasLegend = false;
			}
			else
			{
				oChart.HasLegend = true;
				// Values 1 to 4 place the legend left, right, top or bottom. Any other nonzero
				// value shows a legend without setting its position.
				switch(LegendPos)
				{
					case 1:					
						oChart.Legend.Position = ChartLegendPositionEnum.chLegendPositionLeft;
						break;
					case 2:	
						oChart.Legend.Position = ChartLegendPositionEnum.chLegendPositionRight;
						break;
					case 3:	
						oChart.Legend.Position = ChartLegendPositionEnum.chLegendPositionTop;
						break;
					case 4:	
						oChart.Legend.Position = ChartLegendPositionEnum.chLegendPositionBottom;
						break;
				}				
			}
			
			// An empty title leaves HasTitle unchanged; a null title throws NullReferenceException
			// here.
			if(ChartTitle.Length>0)
			{
				oChart.HasTitle = true;
				oChart.Title.Caption = ChartTitle;
			}

			oChart.ChartDepth = 20;
			oChart.HasAutoAspectRatio = true;
			oChart.Inclination = 0;

			// 999 leaves the axis maximum unset; any other value, including 0 or a negative
			// number, is applied as the maximum.
			if(MaxScale!=999)
				oChart.Axes[1].Scaling.Maximum = MaxScale;

			// A MajorUnit of zero or less leaves the axis unit unset.
			if(MajorUnit>0)
				oChart.Axes[1].MajorUnit = MajorUnit;			
		}

		/// <summary>
		/// 차트 display Series를 설정
		/// </summary>
		/// <param name="ChartType">Donat,Column,Line,Pie,Mix,Bar</param>
		/// <param name="SeriesName">Series Name</param>
		/// <param name="Categories">x strings</param>
		/// <param name="Values">data values</param>
		public void AddSeries(int ChartType, string SeriesName, string Categories, string Values)
		{
			ChChart oChart = m_oChartSpace.Charts[0];
			
			if(oChart==null)
				return;

			ChSeries oSeries;
			ChartChartTypeEnum vtChart;

			oSeries = oChart.SeriesCollection.Add(0);
			ChDataLabels oLabel = oSeries.DataLabelsCollection.Add();
			
			// 0 gives a 100% stacked doughnut, 1 and 4 a clustered column, 2 a line, 3 a pie and 5
			// a clustered bar; anything else gives a stacked doughnut.
			switch(ChartType)
			{
				case 0://Donat
					vtChart = ChartChartTypeEnum.chChartTypeDoughnutStacked100;
					break;
				case 1://Column
					vtChart = ChartChartTypeEnum.chChartTypeColumnClustered;
					break;
				case 2://Line
					vtChart = ChartChartTypeEnum.chChartTypeLine;
					break;
				case 3://Pie
					vtChart = ChartChartTypeEnum.chChartTypePie;
					break;
				case 4://Mix
					vtChart = ChartChartTypeEnum.chChartTypeColumnClustered;
					break;
				case 5://Bar
					vtChart = ChartChartTypeEnum.chChartTypeBarClustered;
					break;
				default:
					vtChart = ChartChartTypeEnum.chChartTypeDoughnutStacked;
					break;
			}
			
			// Only type 0 labels points with percentages; every other type, including the default
			// doughnut, labels them with values.
			if(ChartType==0)//Donat
			{
				oLabel.HasValue = false;
				oLabel.HasPercentage = true;
			}
			else
			{
				oLabel.HasValue = true;
				oLabel.HasPercentage = false;
			}

			// The chart type is reassigned on every call, so the type from the latest AddSeries is
			// the one left on the chart.
			oChart.Type = vtChart;
			oSeries.SetData(ChartDimensionsEnum.chDimSeriesNames, -1, SeriesName);
			oSeries.SetData(ChartDimensionsEnum.chDimCategories, -1, Categories);
			oSeries.SetData(ChartDimensionsEnum.chDimValues, -1, Values);			
		}

		/// <summary>
		/// IIS 서버에서 차트를 이미지로 Return하기 위함
		/// </summary>
		/// <returns>Return Image URL</returns>
		public string GetChartAsImage()
		{
			// Renders at the width and height given to the constructor.
			object objbuff = m_oChartSpace.GetPicture("png", m_nChartWidth, m_nChartHeight);
			byte[] bytes = (byte[]) objbuff;

			HttpContext ctx = System.Web.HttpContext.Current;
			string key = Guid.NewGuid().ToString(); //이미지 출력에 필요한 stream을 session객체에 넣어둠
			// The PNG bytes are kept in session under a fresh GUID. OWC_Handler reads the first
			// query string value as that key, writes the bytes and removes the entry, so each
			// returned URL yields the image once.
			ctx.Session[key] = bytes;

			return "../Lib/OWC_Handler.ashx?" + key; //이미지 handler 페이지 호출

		}
	}
}
