// Stand-in for the Office Web Components 11 chart library (OWC11), which is not to be had here.
// Only the members the supervisor web site (013_WFM70 Lib/OWC_Chart.cs, Conductor/Monitoring.aspx.cs)
// calls: a chart space holding charts of series whose names, categories and values are given as
// tab-separated literal data (SetData with -1), drawn to an image by GetPicture with System.Drawing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace OWC11
{
	public enum ChartChartTypeEnum
	{
		// Values this stand-in does not name (the site casts one) are drawn as lines.
		chChartTypeColumnClustered,
		chChartTypeBarClustered,
		chChartTypeLine,
		chChartTypePie,
		chChartTypeDoughnutStacked,
		chChartTypeDoughnutStacked100
	}

	public enum ChartDimensionsEnum
	{
		chDimSeriesNames,
		chDimCategories,
		chDimValues
	}

	public enum ChartLegendPositionEnum
	{
		chLegendPositionTop,
		chLegendPositionBottom,
		chLegendPositionLeft,
		chLegendPositionRight
	}

	public class ChartSpace
	{
		private ChCharts m_charts = new ChCharts();

		public ChCharts Charts
		{
			get { return m_charts; }
		}

		/// <summary>
		/// Draws the first chart and returns the image bytes (png, gif or jpg) as a byte[].
		/// </summary>
		public object GetPicture(string FilterName, int Width, int Height)
		{
			using (Bitmap bmp = new Bitmap(Width, Height))
			{
				using (Graphics g = Graphics.FromImage(bmp))
				{
					g.Clear(Color.White);
					// Only the first chart is drawn, so any further chart in the space never
					// appears in the picture, unlike OWC, which lays out every chart of the space.
					if (m_charts.Count > 0)
						m_charts[0].Draw(g, new Rectangle(0, 0, Width, Height));
				}
				ImageFormat fmt = ImageFormat.Png;
				string f = (FilterName ?? "").ToLower();
				if (f == "gif") fmt = ImageFormat.Gif;
				else if (f == "jpg" || f == "jpeg") fmt = ImageFormat.Jpeg;
				using (MemoryStream ms = new MemoryStream())
				{
					bmp.Save(ms, fmt);
					return ms.ToArray();
				}
			}
		}
	}

	public class ChartSpaceClass : ChartSpace
	{
	}

	public class ChCharts
	{
		private List<ChChart> m_list = new List<ChChart>();

		public ChChart Add(int Index)
		{
			ChChart c = new ChChart();
			m_list.Insert(Math.Max(0, Math.Min(Index, m_list.Count)), c);
			return c;
		}

		public int Count
		{
			get { return m_list.Count; }
		}

		public ChChart this[int Index]
		{
			get { return (Index >= 0 && Index < m_list.Count) ? m_list[Index] : null; }
		}
	}

	public class ChLegend
	{
		public ChartLegendPositionEnum Position = ChartLegendPositionEnum.chLegendPositionRight;
	}

	public class ChTitle
	{
		public string Caption = "";
	}

	public class ChScaling
	{
		public double Maximum = double.NaN;
	}

	public class ChAxis
	{
		public ChScaling Scaling = new ChScaling();
		public double MajorUnit = double.NaN;
	}

	public class ChAxes
	{
		private ChAxis[] m_axes = new ChAxis[] { new ChAxis(), new ChAxis() };

		/// <summary>0 is the category axis, 1 the value axis.</summary>
		public ChAxis this[int Index]
		{
			get { return m_axes[Index]; }
		}
	}

	public class ChDataLabels
	{
		/// <summary>
		/// Draw never reads either flag, so this stub draws no value or percentage labels, unlike
		/// OWC, which shows them on the data points.
		/// </summary>
		public bool HasValue;
		public bool HasPercentage;
	}

	public class ChDataLabelsCollection
	{
		internal ChDataLabels Labels;

		public ChDataLabels Add()
		{
			Labels = new ChDataLabels();
			return Labels;
		}
	}

	public class ChSeries
	{
		internal string Name = "";
		internal string[] Categories;
		internal double[] Values = new double[0];
		private ChDataLabelsCollection m_labels = new ChDataLabelsCollection();

		public ChDataLabelsCollection DataLabelsCollection
		{
			get { return m_labels; }
		}

		/// <summary>DataSourceIndex -1: Data is the literal data, items separated by tabs.</summary>
		public void SetData(ChartDimensionsEnum Dimension, int DataSourceIndex, object Data)
		{
			// DataSourceIndex is ignored and Data is always read as literal tab-separated text,
			// whereas OWC uses the index to choose a bound data source and treats only -1
			// (chDataLiteral) as literal.
			string[] items = ChChart.Split(Data);
			if (Dimension == ChartDimensionsEnum.chDimSeriesNames)
				Name = items.Length > 0 ? items[0] : "";
			else if (Dimension == ChartDimensionsEnum.chDimCategories)
				Categories = items;
			else
			{
				Values = new double[items.Length];
				for (int i = 0; i < items.Length; i++)
					double.TryParse(items[i], System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out Values[i]);
			}
		}
	}

	public class ChSeriesCollection
	{
		internal List<ChSeries> List = new List<ChSeries>();

		public ChSeries Add(int Index)
		{
			ChSeries s = new ChSeries();
			List.Insert(Math.Max(0, Math.Min(Index, List.Count)), s);
			return s;
		}
	}

	public class ChChart
	{
		private static readonly Color[] Palette = { Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Orange, Color.MediumPurple, Color.Goldenrod, Color.Teal, Color.Gray };

		public bool HasLegend;
		public bool HasTitle;
		/// <summary>
		/// HasAutoAspectRatio, ChartDepth and Inclination are stored but never read while drawing,
		/// so every picture is flat, unlike OWC's three-dimensional views.
		/// </summary>
		public bool HasAutoAspectRatio;
		public int ChartDepth;
		public int Inclination;
		public ChartChartTypeEnum Type = ChartChartTypeEnum.chChartTypeColumnClustered;
		private ChLegend m_legend = new ChLegend();
		private ChTitle m_title = new ChTitle();
		private ChAxes m_axes = new ChAxes();
		private ChSeriesCollection m_series = new ChSeriesCollection();
		private string[] m_categories;

		public ChLegend Legend { get { return m_legend; } }
		public ChTitle Title { get { return m_title; } }
		public ChAxes Axes { get { return m_axes; } }
		public ChSeriesCollection SeriesCollection { get { return m_series; } }

		/// <summary>Chart-wide data (categories shared by every series); DataSourceIndex -1 means literal, tab-separated.</summary>
		public void SetData(ChartDimensionsEnum Dimension, int DataSourceIndex, object Data)
		{
			if (Dimension == ChartDimensionsEnum.chDimCategories)
				m_categories = Split(Data);
		}

		internal static string[] Split(object Data)
		{
			string s = Convert.ToString(Data);
			if (s.EndsWith("\t")) s = s.Substring(0, s.Length - 1);
			return s.Length == 0 ? new string[0] : s.Split('\t');
		}

		internal void Draw(Graphics g, Rectangle area)
		{
			List<ChSeries> series = m_series.List;
			using (Font font = new Font(FontFamily.GenericSansSerif, 8f))
			{
				Rectangle plot = Rectangle.Inflate(area, -6, -6);
				if (HasTitle && m_title.Caption.Length > 0)
				{
					g.DrawString(m_title.Caption, font, Brushes.Black, plot.X, plot.Y);
					plot = new Rectangle(plot.X, plot.Y + 16, plot.Width, plot.Height - 16);
				}
				if (HasLegend && series.Count > 0)
				{
					int lw = Math.Min(90, plot.Width / 3);
					Rectangle leg = new Rectangle(plot.Right - lw, plot.Y, lw, plot.Height);
					// Only a left position moves the legend; top and bottom are drawn on the right
					// here, whereas OWC places the legend above or below the plot.
					if (m_legend.Position == ChartLegendPositionEnum.chLegendPositionLeft)
					{
						leg.X = plot.X;
						plot = new Rectangle(plot.X + lw, plot.Y, plot.Width - lw, plot.Height);
					}
					else
					{
						plot = new Rectangle(plot.X, plot.Y, plot.Width - lw, plot.Height);
					}
					string[] names = IsRound() ? Categories(series[0]) : null;
					int n = names != null ? names.Length : series.Count;
					for (int i = 0; i < n; i++)
					{
						using (Brush b = new SolidBrush(Palette[i % Palette.Length]))
							g.FillRectangle(b, leg.X + 2, leg.Y + i * 14 + 2, 8, 8);
						g.DrawString(names != null ? names[i] : series[i].Name, font, Brushes.Black, leg.X + 12, leg.Y + i * 14);
					}
				}
				if (series.Count == 0 || plot.Width <= 10 || plot.Height <= 10) return;
				if (IsRound())
					DrawPie(g, plot, series[0]);
				else
					DrawAxes(g, font, plot, series);
			}
		}

		private bool IsRound()
		{
			return Type == ChartChartTypeEnum.chChartTypePie || Type == ChartChartTypeEnum.chChartTypeDoughnutStacked
				|| Type == ChartChartTypeEnum.chChartTypeDoughnutStacked100;
		}

		private string[] Categories(ChSeries s)
		{
			string[] c = s.Categories ?? m_categories ?? new string[0];
			string[] r = new string[s.Values.Length];
			for (int i = 0; i < r.Length; i++) r[i] = i < c.Length ? c[i] : "";
			return r;
		}

		private void DrawPie(Graphics g, Rectangle plot, ChSeries s)
		{
			double total = 0;
			foreach (double v in s.Values) total += Math.Max(0, v);
			int d = Math.Min(plot.Width, plot.Height);
			Rectangle r = new Rectangle(plot.X + (plot.Width - d) / 2, plot.Y + (plot.Height - d) / 2, d, d);
			if (total <= 0) { g.DrawEllipse(Pens.Gray, r); return; }
			float start = -90f;
			for (int i = 0; i < s.Values.Length; i++)
			{
				float sweep = (float)(Math.Max(0, s.Values[i]) / total * 360.0);
				using (Brush b = new SolidBrush(Palette[i % Palette.Length]))
					g.FillPie(b, r, start, sweep);
				start += sweep;
			}
			if (Type != ChartChartTypeEnum.chChartTypePie)
				g.FillEllipse(Brushes.White, Rectangle.Inflate(r, -d / 4, -d / 4));
		}

		private void DrawAxes(Graphics g, Font font, Rectangle plot, List<ChSeries> series)
		{
			double max = 0;
			int count = 0;
			foreach (ChSeries s in series)
			{
				foreach (double v in s.Values) max = Math.Max(max, v);
				count = Math.Max(count, s.Values.Length);
			}
			if (!double.IsNaN(m_axes[1].Scaling.Maximum)) max = m_axes[1].Scaling.Maximum;
			if (max <= 0) max = 1;
			if (count == 0) return;
			double unit = m_axes[1].MajorUnit > 0 ? m_axes[1].MajorUnit : max / 5;
			// without a maximum of its own the axis ends on a whole number of major units
			if (double.IsNaN(m_axes[1].Scaling.Maximum)) max = Math.Ceiling(max / unit) * unit;
			bool bar = Type == ChartChartTypeEnum.chChartTypeBarClustered;
			string[] cats = Categories(series[0]);
			// the value labels, and on a bar chart the category labels, stand left of the plot
			int left = 28;
			if (bar) foreach (string c in cats) left = Math.Min(plot.Width / 3, Math.Max(left, (int)g.MeasureString(c, font).Width + 2));
			Rectangle p = new Rectangle(plot.X + left, plot.Y, plot.Width - left, plot.Height - 14);
			g.DrawLine(Pens.Black, p.Left, p.Top, p.Left, p.Bottom);
			g.DrawLine(Pens.Black, p.Left, p.Bottom, p.Right, p.Bottom);
			for (double t = 0; t <= max && unit > 0; t += unit)
			{
				if (bar)
				{
					float x = p.Left + (float)(t / max * p.Width);
					g.DrawString(t.ToString(), font, Brushes.Black, x, p.Bottom);
				}
				else
				{
					float y = p.Bottom - (float)(t / max * p.Height);
					g.DrawLine(Pens.LightGray, p.Left, y, p.Right, y);
					g.DrawString(t.ToString(), font, Brushes.Black, plot.X, y - 6);
				}
			}
			float slot = (float)(bar ? p.Height : p.Width) / count;
			for (int i = 0; i < count; i++)
				g.DrawString(i < cats.Length ? cats[i] : "", font, Brushes.Black, bar ? plot.X : p.Left + i * slot, bar ? p.Top + i * slot + slot / 2 - 6 : p.Bottom + 1);
			for (int k = 0; k < series.Count; k++)
			{
				double[] vals = series[k].Values;
				using (Brush b = new SolidBrush(Palette[k % Palette.Length]))
				using (Pen pen = new Pen(Palette[k % Palette.Length], 2))
				{
					PointF prev = PointF.Empty;
					for (int i = 0; i < vals.Length; i++)
					{
						float len = (float)(Math.Min(vals[i], max) / max);
						if (Type == ChartChartTypeEnum.chChartTypeColumnClustered)
						{
							float w = slot * 0.8f / series.Count;
							g.FillRectangle(b, p.Left + i * slot + slot * 0.1f + k * w, p.Bottom - len * p.Height, w, len * p.Height);
						}
						else if (bar)
						{
							float h = slot * 0.8f / series.Count;
							g.FillRectangle(b, p.Left, p.Top + i * slot + slot * 0.1f + k * h, len * p.Width, h);
						}
						else
						{
							PointF pt = new PointF(p.Left + i * slot + slot / 2, p.Bottom - len * p.Height);
							if (i > 0) g.DrawLine(pen, prev, pt);
							prev = pt;
						}
					}
				}
			}
		}
	}
}
