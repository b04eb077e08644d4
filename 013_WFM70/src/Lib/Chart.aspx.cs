namespace WFM70.Lib
{
	using System;
	using System.Drawing;
	using System.Drawing.Imaging;
	using System.Globalization;
	using System.IO;

	/// <summary>
	/// The chart image of Lib/Chart.aspx (GroupAgent_Result's Img_Chart), drawn by Graph from the query:
	/// type (bar, line, pie; 3d at the end for depth), width, height, title, dinlegend (f: no values in the
	/// legend), legendcnt with l{i}label and l{i}color, seriescnt with s{j}l{i} (series j's value of legend
	/// i), depth (the 3D depth ratio).
	/// </summary>
	public class Chart : System.Web.UI.Page
	{
		private void Page_Load(object sender, System.EventArgs e)
		{
			string sType = (Request["type"] != null ? Request["type"] : "bar").ToLower();
			GraphType gType = sType.StartsWith("pie") ? GraphType.PIE_GRAPH : sType.StartsWith("line") ? GraphType.LINE_GRAPH : GraphType.BAR_GRAPH;
			if (sType.EndsWith("3d"))
				gType += 30;

			Graph graph = new Graph(gType);
			graph.SetGraphTitle(Request["title"] != null ? Request["title"] : "");
			graph.ShowDataValueInLegend = Request["dinlegend"] != "f";
			if (Request["depth"] != null)
				graph.Set3DDepthRatio(double.Parse(Request["depth"], CultureInfo.InvariantCulture));

			int nLegend = WfmLib.sTi(Request["legendcnt"], 0);
			for (int i = 0; i < nLegend; i++) {
				graph.SetLegend(i, Request["l" + i + "label"] != null ? Request["l" + i + "label"] : "");
				if (Request["l" + i + "color"] != null)
					graph.SetColor(i, Color.FromName(Request["l" + i + "color"]));
			}

			int nSeries = WfmLib.sTi(Request["seriescnt"], 0);
			for (int j = 0; j < nSeries; j++) {
				GraphSeries series = new GraphSeries();
				series.SetLabel(Request["s" + j + "label"] != null ? Request["s" + j + "label"] : "");
				for (int i = 0; i < nLegend; i++)
					series.SetData(i, WfmLib.sTi(Request["s" + j + "l" + i], 0));
				graph.AddSeries(series);
			}

			using (Bitmap bmp = new Bitmap(WfmLib.sTi(Request["width"], 300), WfmLib.sTi(Request["height"], 200)))
			using (MemoryStream ms = new MemoryStream()) {
				graph.DrawGraph(bmp);
				bmp.Save(ms, ImageFormat.Png);
				Response.Clear();
				Response.ContentType = "image/png";
				Response.BinaryWrite(ms.ToArray());
			}
			Response.End();
		}

		override protected void OnInit(EventArgs e)
		{
			this.Load += new System.EventHandler(this.Page_Load);
			base.OnInit(e);
		}
	}
}
