/*
 * Renders bar, line and pie charts, flat or 3D, into a caller-supplied Bitmap with GDI+. Callers
 * fill the graph through AddSeries, SetColor, SetLegend and the setters, then call DrawGraph.
 * DrawGraph derives the tick range, draws the title and optional legend, lays out the plot, draws
 * axes for bar and line types, then runs the per-type series drawer. Each GraphSeries is one
 * category (or one pie), and data index s inside it picks the color and legend entry. Layout
 * results live in fields, so DrawAxis must run before the bar and 3D line drawers that read them.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Collections;

namespace WFM70
{
    /// <summary>
    /// The series, colors and legend texts persist between DrawGraph calls; the apex, axis lengths
    /// and fonts are recomputed on each call.
    /// </summary>
    public class Graph
    {
        /// <summary>
        /// Tick state: after SetTickLimits, maxTick equals minTick + numTicks*tickSpace, which lets
        /// scales computed from maxTick-minTick line up with the drawn ticks.
        /// </summary>
        private int tickSpace;
        /// <summary>
        /// Largest data value across all series, or 100 when none is positive; set by
        /// ComputeBarMaxValue and used to reserve room for bar data labels.
        /// </summary>
        private int barMaxValue;
        /// <summary>
        /// Longest series label seen by AddSeries, used for the category axis margin and to decide
        /// whether pies reserve a label line below.
        /// </summary>
        private string seriesMaxLabel="";
        private string axisYLabel="";
        private string axisXLabel="";
        private string graphTitle="";
        private ArrayList graphSeries;
        /// <summary>
        /// Largest data count of any added series; the bar, pie and line drawers iterate data
        /// indices 0 to seriesSize-1 on every series.
        /// </summary>
        private int seriesSize;
        private GraphLegend graphLegend;
        private bool graphHasLegend;
        private GraphType graphType;
        private AlignType graphAlignment;
        private int maxHeight;
        private int maxWidth;
        private ArrayList colorList;
        /// <summary>
        /// Pixel origin of the plot: for bar and line graphs the bottom-left corner of the axes,
        /// with yAxisHeight and xAxisWidth extending up and right from it; for pies yApexPoint is
        /// the baseline under which series labels go.
        /// </summary>
        private float yApexPoint;
        private float xApexPoint;
        private float yAxisHeight;
        private float xAxisWidth;
        private int numTicks;
        private int minTick;
        private int maxTick;
        private bool graphHasGridLines;
        /// <summary>
        /// 3D offset in pixels, set by DrawAxis as yAxisHeight*depthRatio; pies do not use it and
        /// take depthRatio directly for their shadow offset.
        /// </summary>
        private float depth;
        private float depthRatio;
        /// <summary>
        /// Amount added to or subtracted from each RGB channel to shade 3D faces, clamped to 0..255
        /// where used.
        /// </summary>
        private int valueEffect3D=40;
        /// <summary>
        /// While false, DrawAxis draws value tick labels and grid lines; DrawGraph sets it false
        /// right before calling DrawAxis.
        /// </summary>
        private bool inRedraw;
        private int lineWidth=1;
        /// <summary>
        /// Starting offset of the 3D line ribbons relative to the apex, set by Set3DLineBase.
        /// </summary>
        private int line3DXBase;
        private int line3DYBase;
        private bool displayPieLabels;
        private bool is3D;
        private int yTickFontSize;
        private int xTickFontSize;
        private int legendFontSize;
        private int xyLabelFontSize;
        private int titleFontSize;
        private string fontFamily;
        private Color backColor;
        private Brush graphBrush;
        private Pen graphPen;
        /// <summary>
        /// These fonts are rebuilt during DrawGraph and DrawAxis; DrawOneBarLabel reads xFont, so
        /// it depends on DrawAxis having run first.
        /// </summary>
        private Font axisFont;
        private Font sideFont;
        private Font xFont;
        private Font yFont;
        private StringFormat centerStringFormat;
        private bool bVerticalLegend;
        private bool bShowBarDataLabel;
        private bool bShowLegend;
        private bool bShowDataValueInLegend;
        private bool bShowAxisLegendLabel;
        private bool bFixTicks;
        /// <summary>
        /// Scratch values shared by the drawing methods: DrawOneBar and DrawOneBarLabel overwrite
        /// barL to barB on every call, and tmpSeries, x, y and s are loop cursors reused across
        /// methods.
        /// </summary>
        private float barWidth;
        private float dataPlotSize;
        private float barL;
        private float barT;
        private float barR;
        private float barB;
        private float tickXLocation;
        private float tickYLocation;
        private float seriesSpace;
        private float barHeight;
        private int x;
        private int y;
        private int s;
        private float lastXLoc;
        private float lastYLoc;
        /// <summary>
        /// Channel scratch for 3D shading; the pie code also reuses them to build shadow colors.
        /// </summary>
        private int red;
        private int blue;
        private int green;
        private GraphSeries tmpSeries;

        /// <summary>
        /// Write-only switches; each is read during drawing, so a change takes effect on the next
        /// DrawGraph call.
        /// </summary>
        public bool IsVerticalLegend
        {
            set{this.bVerticalLegend=value;}
        }
        public bool ShowBarDataLabel
        {
            set{this.bShowBarDataLabel=value;}
        }
        public bool ShowLegend
        {
            set{this.bShowLegend=value;}
        }
        public bool ShowDataValueInLegend
        {
            set{this.bShowDataValueInLegend=value;}
        }
        public bool ShowAxisLegendLabel
        {
            set{this.bShowAxisLegendLabel=value;}
        }
        public bool IsFixTicks
        {
            set{this.bFixTicks=value;}
        }
		/// <summary>
		/// Shared by both constructors. The default range 0 to 100 with 10 ticks of 10 already
		/// satisfies the tick invariant, and SetGraphType runs here so is3D matches the initial
		/// type.
		/// </summary>
		private void Initialize(GraphType gType)
		{
			graphSeries=new ArrayList();
			colorList=new ArrayList();
			graphLegend=new GraphLegend();
			seriesSize=0;
			minTick=0;
			maxTick=100;
			numTicks=10;
			tickSpace=10;
			graphHasLegend=false;
			graphAlignment=AlignType.VERTICAL_ALIGN;
			this.depth=0;
			this.depthRatio=(float)0.05;
			this.line3DXBase=0;
			this.line3DYBase=0;
			SetGridLines(true);
			this.displayPieLabels=true;
			SetGraphType(gType);
			this.bVerticalLegend=false;
			this.bShowBarDataLabel=true;
			this.bShowLegend=true;
			this.bShowDataValueInLegend=true;
			this.bShowAxisLegendLabel=true;
			this.bFixTicks=false;
			this.xTickFontSize=10;
			this.yTickFontSize=10;
			this.xyLabelFontSize=10;
			this.legendFontSize=10;
			this.titleFontSize=12;
            this.fontFamily="verdana";
			backColor=Color.White;
			graphBrush = new SolidBrush(Color.Black);
			graphPen=new Pen(Color.Black,1);
			this.centerStringFormat = new StringFormat();
			this.centerStringFormat.Alignment = StringAlignment.Center;
		} 
		/// <summary>
		/// Defaults to a flat bar graph.
		/// </summary>
		public Graph()
		{
			Initialize(GraphType.BAR_GRAPH);
		}
        public Graph(GraphType gType)
        {
            Initialize(gType);
        }
        /// <summary>
        /// Sets both the type and is3D; the three 3D types switch on depth handling in DrawAxis,
        /// DrawOneBar and DrawOneBarLabel, and shadow drawing for pies.
        /// </summary>
        public void SetGraphType(GraphType gType)
		{
			this.graphType=gType;
			if(gType == GraphType.BAR_GRAPH_3D || gType == GraphType.LINE_GRAPH_3D || gType == GraphType.PIE_GRAPH_3D) 
				is3D = true;			
			else is3D=false;
		}
		/// <summary>
		/// Grows seriesSize to the longest series and remembers the longest label. Series keep
		/// insertion order, which is their order along the category axis. GetLabel must return a
		/// non-null string, since its Length is read.
		/// </summary>
		public void AddSeries(GraphSeries dataSet)
		{
			int dataCount=0;

			dataCount=dataSet.GetDataCount();
			if(dataCount>this.seriesSize)
				this.seriesSize=dataCount;
			if(dataSet.GetLabel().Length>seriesMaxLabel.Length)
				seriesMaxLabel=dataSet.GetLabel();
			this.graphSeries.Add(dataSet);
		}
		public void SetXAxisLabel(string label)
		{
			this.axisXLabel=label;
		}
		public void SetYAxisLabel(string label)
		{
			this.axisYLabel=label;
		}
		/// <summary>
		/// Appends without checking for an existing entry; GetColor returns the first entry for a
		/// group, so a later SetColor for the same group has no visible effect while the earlier
		/// one remains.
		/// </summary>
		public void SetColor(int dataGroup, Color groupColor)
		{
			GraphDataColor newColor=new GraphDataColor(dataGroup,groupColor);
			colorList.Add(newColor);
		}
		/// <summary>
		/// Marks the graph as having a legend, which DrawGraph requires together with ShowLegend
		/// before reserving legend space; only Initialize clears that flag.
		/// </summary>
		public void SetLegend(int datagroup, string label)
		{
			graphLegend.SetLegendText(datagroup,label);
			this.graphHasLegend=true;
		}
		public void SetGraphTitle(string title)
		{
			this.graphTitle=title;
		}
		public void SetGridLines(bool hasGridLines)
		{
			this.graphHasGridLines=hasGridLines;
		}
		/// <summary>
		/// The 3D line check reads the current graph type, so the type must be set before the
		/// alignment for the override to apply.
		/// </summary>
		public void SetGraphAlignment(AlignType alignment)
		{
			this.graphAlignment=alignment;
            if(graphType == GraphType.LINE_GRAPH_3D) //line graph can't rotate to horizontal
			    this.graphAlignment=AlignType.VERTICAL_ALIGN;
		}
		public void SetLineWidth(int width)
		{
			this.lineWidth=width;
		}
		/// <summary>
		/// For bars and lines the depth becomes yAxisHeight times this ratio; for pies the shadow
		/// offset is diameter times it. Example: ratio 0.05 with a 200 px axis gives 10 px.
		/// </summary>
		public void Set3DDepthRatio(double ratio)
		{
			this.depthRatio=(float)ratio;
		}
		public void DisplayPieLabels(bool setDisplay)
		{
			this.displayPieLabels=setDisplay;
		}
		public void SetBackColor(Color color)
		{
			this.backColor=color;
		}
        /// <summary>
        /// Font sizes are in pixels because every font is created with GraphicsUnit.Pixel.
        /// </summary>
        public string FontDefaultFamily
        {
            set{this.fontFamily=value;}
        }
        public int FontSizeTitle
        {
			set{this.titleFontSize=value;}
        }
        public int FontSizeXYLabel
        {
            set{this.xyLabelFontSize=value;}
        }
        public int FontSizeLegend
        {
            set{this.legendFontSize=value;}
        }
        public int FontSizeXTick
        {
            set{this.xTickFontSize=value;}
        }
        public int FontSizeYTick
        {
            set{this.yTickFontSize=value;}
        }
        public void Set3DLineBase(int x, int y)
        {
			this.line3DXBase=x;
			this.line3DYBase=y;
        }
        /// <summary>
        /// Brush used for the title, axis titles, tick text, legend text and bar label text.
        /// </summary>
        public void SetDefaultBrush(Brush brush)
        {
            this.graphBrush=brush;
        }
        /// <summary>
        /// Removes the first series whose label compares equal. seriesSize and seriesMaxLabel keep
        /// the values AddSeries gave them.
        /// </summary>
        public void RemoveSeries(string label)
		{
			GraphSeries removeMe=null;

			foreach(GraphSeries ser in this.graphSeries)
			{
				if(ser.GetLabel().CompareTo(label)==0)
				{
					removeMe=ser;
					break;
				}
			}
			if(removeMe!=null)
			this.graphSeries.Remove(removeMe);
		}
		/// <summary>
		/// Removes only the first matching color entry; if the group was added more than once, the
		/// next entry for it then takes effect.
		/// </summary>
		public void RemoveColor(int dataGroup)
		{
			GraphDataColor removeMe=null;

			foreach(GraphDataColor col in this.colorList)
			{
				if(col.dataGroup==dataGroup)
				{
					removeMe=col;
					break;
				}
			}
			if(removeMe!=null)
				this.colorList.Remove(removeMe);
		}
		public void RemoveLegend(int dataGroup)
		{
			this.graphLegend.Remove(dataGroup);
		}
		public void RemoveAllSeries()
		{
			this.graphSeries.Clear();
		}
		public void RemoveAllColors()
		{
			colorList.Clear();
		}
		public void RemoveAllLegends()
		{
			graphLegend.RemoveAll();
		}
        /// <summary>
        /// Clears series, legend texts and colors, but not the tick limits, title, axis titles or
        /// flags.
        /// </summary>
        public void RemoveAllData()
        {
            RemoveAllSeries();
            RemoveAllLegends();
            RemoveAllColors();
        }
        /// <summary>
        /// Linear search that returns the first color registered for the group, or black when none
        /// is.
        /// </summary>
        private Color GetColor(int dataGroup)
		{
			Color groupColor=Color.Black;

			foreach(GraphDataColor col in this.colorList)
			{
				if(col.dataGroup==dataGroup)
				{
					groupColor=col.GetColor();
					break;
				}
			}
			return groupColor;
		}
		/// <summary>
		/// Converts a data value to a pixel length from the axis baseline: from minTick when the
		/// range is all positive, from maxTick when it is all negative, else from zero. Example:
		/// minTick 0, dataScale 2.0 and data 40 give 80 px; with minTick 50 the same data gives
		/// -20.
		/// </summary>
		private int GetBarHeight(int data, double dataScale)
		{
			int barHeight;

			if(minTick>0)
				barHeight=(int)((data-minTick)*1.0*dataScale);
			else if(maxTick<0)
				barHeight=(int)((data-maxTick)*1.0*dataScale);
			else barHeight=(int)(data*1.0*dataScale);
			return barHeight;
		}		
		/// <summary>
		/// Normalizes the range so maxTick exceeds minTick, picks a tick count that covers it and
		/// rounds maxTick up to whole steps. Example: (0, 250, 100) gives tickSpace 100, numTicks 2
		/// bumped to 3, and maxTick 300. When the step exceeds the range, as in (0, 5, 10), one
		/// tick of 5 is used and maxTick stays 5.
		/// </summary>
		public void SetTickLimits(int minTickValue, int maxTickValue, int tickStep)
		{
			this.maxTick=maxTickValue;
			this.minTick=minTickValue;
			// An empty or reversed range is widened to one unit above minTick.
			if(maxTick-minTick==0)
				maxTick=minTick+1;
			if(maxTick<minTick)
				maxTick=minTick+1;
			if(tickStep>maxTick-minTick)
			{
				this.tickSpace=maxTick-minTick;
				numTicks=1;
			}
			else
			{
				this.tickSpace=tickStep;
				numTicks=(maxTick-minTick)/tickStep;
			}
			// Integer division truncated the count; one more tick covers the remainder.
			if(numTicks*tickStep<maxTick-minTick)
				numTicks++;
			this.maxTick=minTick+numTicks*tickSpace;
		}
		/// <summary>
		/// Reads indices 0 to seriesSize-1 of every series, so each series must answer GetData up
		/// to the longest series' count. Falling back to 100 when no value is above zero keeps the
		/// tick range nonempty.
		/// </summary>
		private int ComputeBarMaxValue()
		{
			int min=0;
			int max=0;
		
			for(int i=0;i<this.graphSeries.Count;i++)
			{
				this.tmpSeries=(GraphSeries)this.graphSeries[i];
				for(int j=0;j<this.seriesSize;j++)
				{
					int data=this.tmpSeries.GetData(j);
					if(data<min)
						min=data;
					if(data>max)
						max=data;
				}
			}
			if(max==0)
				max=100;
			this.barMaxValue=max;
			return max;
		}
		/// <summary>
		/// The step is ten to the power of the digit count minus one. Example: max 250 has three
		/// digits, so step 100 and an axis of 0 to 300 in three ticks; max 7 gives step 1 and seven
		/// ticks.
		/// </summary>
		private void ComputeTicks()
		{
			int max=0;
			
			max=this.ComputeBarMaxValue();
			this.SetTickLimits(0,max,(int)Math.Pow(10,max.ToString().Length-1));
		}
		/// <summary>
		/// Renders in a fixed order: tick range, title, legend, layout, axes, then series. Each
		/// step writes fields the next one reads, so the order cannot be rearranged. The bitmap is
		/// cleared to backColor first.
		/// </summary>
		public void DrawGraph(Bitmap bmp)
		{
			Graphics g;
		    g =Graphics.FromImage(bmp);
            g.PageUnit=GraphicsUnit.Pixel;
            g.CompositingQuality=CompositingQuality.HighQuality;
            g.SmoothingMode=SmoothingMode.AntiAlias;
            g.TextRenderingHint=System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;
            
            g.Clear(this.backColor);
			this.maxHeight=bmp.Height;
			this.maxWidth=bmp.Width;
			// With IsFixTicks the limits from SetTickLimits or the defaults are kept; barMaxValue
			// is still refreshed because the data label spacing below needs it.
			if(bFixTicks)
				ComputeBarMaxValue();
			else
				ComputeTicks();

			// Sizes are in pixels. Each pass shrinks the title by 2 px until it fits the bitmap
			// width or cannot shrink further.
			int newFontSize=titleFontSize;
            Font titleFont=new Font(this.fontFamily,newFontSize,FontStyle.Bold,GraphicsUnit.Pixel);
            while(newFontSize>2 && g.MeasureString(graphTitle,titleFont).Width>maxWidth)
			{
                newFontSize-=2;
				titleFont=new Font(this.fontFamily,newFontSize,FontStyle.Bold,GraphicsUnit.Pixel);
			}
			// The title is centred across the full width, 5 px from the top.
			g.DrawString(graphTitle,titleFont,graphBrush,new RectangleF(0,5,(float)bmp.Width,(float)bmp.Height),this.centerStringFormat);

            // A vertical legend returns its left x, which caps the plot width; a horizontal one
            // returns its top y, which caps the plot height. Without a legend the plot may use the
            // whole bitmap.
            int xyMaxHeight=maxHeight;
            int xyMaxWidth=maxWidth;
			if(graphHasLegend&&bShowLegend)
			{
                if(bVerticalLegend)
					xyMaxWidth=DrawVerticalLegend(g) ;
                else xyMaxHeight=DrawHorizontalLegend(g) ;
			}
            //layout XY axis
            Font xTickFont=new Font(this.fontFamily,xTickFontSize,FontStyle.Regular,GraphicsUnit.Pixel);
			// Shrinks the axis title font by 2 px until the title that runs along the longer
			// bitmap side fits: the Y title against the height on landscape bitmaps, the X title
			// against the width otherwise.
			newFontSize=this.xyLabelFontSize;
			axisFont=new Font(this.fontFamily,newFontSize,FontStyle.Bold,GraphicsUnit.Pixel);
			if(maxWidth>maxHeight)
			{
                while(g.MeasureString(axisYLabel,axisFont).Width>maxHeight)
				{
                    newFontSize-=2;
					axisFont=new Font(this.fontFamily,newFontSize,FontStyle.Bold,GraphicsUnit.Pixel);
				}
			}
			else
			{
				while(g.MeasureString(axisXLabel,axisFont).Width>maxWidth)
				{
					newFontSize-=2;
					axisFont=new Font(this.fontFamily,newFontSize,FontStyle.Bold,GraphicsUnit.Pixel);
				}
			}
			// Pies reserve a line below for series labels, only when some series label is
			// non-empty, and a line above for the title; yApexPoint becomes the pie baseline and
			// yAxisHeight the vertical room.
			if(graphType == GraphType.PIE_GRAPH || graphType == GraphType.PIE_GRAPH_3D) //layout XY axis for pie
			{
				xAxisWidth=maxWidth-10;   //10 pixel padding
				xApexPoint=5;
				float legendLabelSpace = 5+(seriesMaxLabel.Length == 0 ? 0 : axisFont.GetHeight(g.DpiY)+5);
				float titleLabelSpace=5+(graphTitle.Length==0?0:(titleFont.GetHeight(g.DpiY)+5));
				yAxisHeight=xyMaxHeight-titleLabelSpace;
				yApexPoint=xyMaxHeight-legendLabelSpace;
			}
			else
			{ //layout XY axis for bar and line
                	// sideFont is the bold axis font created as a GDI vertical font, used for the
                	// title beside the vertical axis.
                	sideFont = new Font(this.fontFamily,newFontSize,FontStyle.Bold,GraphicsUnit.Pixel, 0, true);
                    string maxTickLabel=Convert.ToString(maxTick);
                    // xlabelSpace is room for the axis title under the horizontal axis and drops
                    // to zero when that title is empty; in horizontal mode the titles swap sides,
                    // so axisYLabel is tested there.
                    int xlabelSpace=(int)axisFont.GetHeight(g.DpiY);
			    // Vertical mode: the left margin holds the widest value label, that of maxTick,
			    // plus the rotated Y title and 5 px gaps.
			    if(graphAlignment==AlignType.VERTICAL_ALIGN)
			    {
					if(axisXLabel.Length==0)
						xlabelSpace=0;
                    xApexPoint =(int)(5+g.MeasureString(maxTickLabel,xTickFont).Width+(axisYLabel.Length==0?0:5+(int)sideFont.GetHeight(g.DpiY)) + 5) ;
			    }
			    else
			    {
					// Horizontal mode: the left margin holds category names. With one series and
					// axis legend labels the categories are the legend texts, so the longest
					// legend text is measured; otherwise the longest series label.
					string longestSeriesLabel;
					
					if(this.graphSeries.Count==1 && this.bShowAxisLegendLabel)
						longestSeriesLabel=this.graphLegend.GetLegendText(this.graphLegend.MaxLabelId) ;
					else longestSeriesLabel=seriesMaxLabel;
					if(axisYLabel.Length==0)
						xlabelSpace=0;
                    xApexPoint =(5+(int)(g.MeasureString(longestSeriesLabel,xTickFont).Width)+(axisXLabel.Length==0?0:5+(int)sideFont.GetHeight(g.DpiY)) + 5) ;
			    }

                // Example: height 300, a 12 px axis title font and 12 px tick font give
                // yLabelSpace 15 and yApexPoint 300-12-12-15 = 261; with a 14 px title font the
                // axis then runs 261-14-10 = 237 px up.
                int yLabelSpace=(10+(xlabelSpace==0?0:5)) ;
                    yApexPoint =(int)(xyMaxHeight-xlabelSpace-xTickFont.GetHeight(g.DpiY)-yLabelSpace) ;
                float titleLabelSpace=(graphTitle.Length==0?0:titleFont.GetHeight(g.DpiY)) ;
			    yAxisHeight=(int)(yApexPoint-titleLabelSpace-10);// margin of 10 pixel
			    xAxisWidth=(maxWidth-5-xApexPoint); // margin of 5 pixel		
			}
			// The width is recomputed against xyMaxWidth for every graph type, so a vertical
			// legend's left edge bounds the plot, pies included.
			xAxisWidth=xyMaxWidth-5-xApexPoint;
			if(graphType != GraphType.PIE_GRAPH && graphType != GraphType.PIE_GRAPH_3D)
			{
		        // Bar data labels stick out past the bar end, so the value axis shrinks when the
		        // largest bar leaves too little room: two tick font heights plus 2 px above
		        // vertical bars, or label width plus one height plus 2 px beside horizontal ones.
		        // Example: a 237 px axis whose tallest bar reaches 225 px leaves 12 px, under 26
		        // px for a 12 px font, so the axis loses 26 px.
		        if(this.bShowBarDataLabel)
		        {
			        if(graphType == GraphType.BAR_GRAPH || graphType == GraphType.BAR_GRAPH_3D )
			        {
				        if(this.graphAlignment==AlignType.VERTICAL_ALIGN)
				        {
                            int xLabelHeight=(int)xTickFont.GetHeight(g.DpiY) ;
					        double yScale=(yAxisHeight-10)*1.0/(maxTick-minTick);
					        int barMaxHeight=this.GetBarHeight(barMaxValue,yScale);
                            int maxLabelYSpace=xLabelHeight+xLabelHeight+2;
					        if(yAxisHeight-barMaxHeight-maxLabelYSpace<0)
                                yAxisHeight-=(int)maxLabelYSpace ;
						    if(!bVerticalLegend)
                                xAxisWidth-=(int)10 ;
				        }
				        else
				        {
					        int xLabelHeight=(int)xTickFont.GetHeight(g.DpiX) ;
					        double xScale=(xAxisWidth-10)*1.0/(maxTick-minTick);
					        int barMaxWidth=GetBarHeight(barMaxValue,xScale);
                            int maxLabelXSpace=(int)(xLabelHeight+g.MeasureString(barMaxValue.ToString(),xTickFont).Width+2) ;
					        if(xAxisWidth-barMaxWidth-maxLabelXSpace<0)
					        {
                                xAxisWidth-=(int)maxLabelXSpace ;
					        }
					        else if(!bVerticalLegend)
						        xAxisWidth-=(int)10;//marging of 10 pixels
				        }
			        }
			        else
			        {
				        // Line graphs with labels only get the 10 px right margin when no vertical
				        // legend already bounds them.
				        if(!bVerticalLegend)
					        xAxisWidth-=10;//marging of 10 pixels
			        }
		        }
                // inRedraw must be false here so DrawAxis draws value tick labels and grid lines;
                // pies skip the axes entirely.
                this.inRedraw=false;
		        DrawAxis(g);
			}
			this.DrawSeries(g);

            g.Save();
		}
		/// <summary>
		/// Draws a one-column legend box against the right edge and returns its left x so the plot
		/// stops there. Items are dropped from the end until the column fits within maxHeight-40;
		/// the box is then centred vertically and shifted 10 px down. Item i gets a swatch in
		/// GetColor(i), legend text i and, with exactly one series and ShowDataValueInLegend, that
		/// series' value at index i.
		/// </summary>
		private int DrawVerticalLegend(Graphics g)
		{
			float y,x;			
			Font legendFont=new Font(this.fontFamily,legendFontSize,FontStyle.Regular,GraphicsUnit.Pixel);

			float maxLabelLength=g.MeasureString(graphLegend.GetLegendText(graphLegend.MaxLabelId),legendFont).Width;
			float labelHeight=legendFont.GetHeight(g.DpiY);
			int numItemsFit=graphLegend.Count;
			while(numItemsFit*(labelHeight+5)>this.maxHeight-40)
				numItemsFit--;
			float totalHeight=5+numItemsFit*(labelHeight+5);
			y=this.maxHeight/2-totalHeight/2+10;
            float graphRight=maxWidth-5;
            float totalWidth;
			// The value column is sized from the largest value so every number fits. Example: 12
			// px swatch, 60 px longest label and 20 px widest value give a box 20+12+60+20 = 112
			// px wide.
			if(graphSeries.Count==1 && this.bShowDataValueInLegend)
			{
				//find max value
				tmpSeries=(GraphSeries)this.graphSeries[0];
				int maxValue=tmpSeries.GetData(0);
				for(int i=1; i<tmpSeries.GetDataCount();i++)
					if(tmpSeries.GetData(i)>maxValue)
						maxValue=tmpSeries.GetData(i);
				x=graphRight-(20+labelHeight+maxLabelLength+(int)g.MeasureString(maxValue.ToString(),legendFont).Width);
                totalWidth=graphRight-x;//include 5 padding on left and right
            }
			else 
			{
				x=graphRight-(maxLabelLength+15+labelHeight);
                totalWidth=graphRight-x;//include 5 padding on left and right
			}
			//DRAW the protection rectangle
			g.DrawRectangle(graphPen,x,y,totalWidth,totalHeight);
			// Label texts share one column that ends 5 px before the right border, so they line up
			// while values sit just after the swatches.
			float labelLeft=graphRight-(maxLabelLength+5);
			barL=x+5;
			float dataLabelLeft=barL+labelHeight+5;
			for(int i=0; i<numItemsFit; i++)
			{
				barT=y+5+i*(labelHeight+5);
				g.FillRectangle(new SolidBrush(GetColor(i)),barL,barT,labelHeight,labelHeight);
				g.DrawRectangle(graphPen,barL,barT,labelHeight,labelHeight);
				if(graphSeries.Count==1 && this.bShowDataValueInLegend)
				{
					g.DrawString(tmpSeries.GetData(i).ToString(),legendFont,graphBrush,dataLabelLeft,barT);
				}
				g.DrawString(graphLegend.GetLegendText(i),legendFont,graphBrush,labelLeft,barT);				
			}
            return (int)x;
		}
		/// <summary>
		/// Draws the legend as a grid of equal-width cells centred at the bottom of the bitmap and
		/// returns the box top, the lowest y the plot may then use. Each cell holds a swatch, an
		/// optional value column (one series with ShowDataValueInLegend) and the label, each sized
		/// by its widest entry.
		/// </summary>
		private int DrawHorizontalLegend(Graphics g)
		{
			float x,y,totalWidth,totalHeight;			
			Font legendFont=new Font(this.fontFamily,legendFontSize,FontStyle.Regular,GraphicsUnit.Pixel);

			int maxLabelLength=(int)g.MeasureString(graphLegend.GetLegendText(graphLegend.MaxLabelId),legendFont).Width;
			int labelHeight=(int)legendFont.GetHeight(g.DpiY);
			int maxValueLength=0;
			if(graphSeries.Count==1 && this.bShowDataValueInLegend)
			{
				//find max value
				tmpSeries=(GraphSeries)this.graphSeries[0];
				int maxValue=tmpSeries.GetData(0);
				for(int i=1; i<tmpSeries.GetDataCount();i++)
					if(tmpSeries.GetData(i)>maxValue)
						maxValue=tmpSeries.GetData(i);
				maxValueLength=(int)g.MeasureString(maxValue.ToString(),legendFont).Width;
			}
			int itemV=5+labelHeight;
			int itemH=labelHeight+5+(maxValueLength==0?0:maxValueLength+5)+maxLabelLength+5;
			// Example: width 500 with 95 px items fits 475/95 = 5 per row. At least one item is
			// kept per row, because the row count below divides by this.
			int numItemsPerRow=(int)((maxWidth-25)/(float)itemH);
			if(numItemsPerRow>graphLegend.Count)
				numItemsPerRow=graphLegend.Count;
			if(numItemsPerRow<1)
				numItemsPerRow=1;
			// Ceiling division: 7 items at 3 per row give 2 full rows plus 1 partial, so 3 rows.
			int numRows=graphLegend.Count/numItemsPerRow+(graphLegend.Count%numItemsPerRow==0?0:1);
			totalHeight=itemV*numRows+5;
			totalWidth=numItemsPerRow*itemH+5;
		    y=maxHeight-5-totalHeight;
            x=maxWidth/2-totalWidth/2;
            //DRAW the protection rectangle
			g.DrawRectangle(graphPen,x,y,totalWidth,totalHeight);
			// Items fill rows left to right: item i goes to row i/numItemsPerRow and column i
			// modulo numItemsPerRow. Swatch color and value index both follow i, matching bar
			// colors by data index.
			for(int i=0;i<graphLegend.Count;i++)
			{
				int rowN=i/numItemsPerRow;
				int itemN=i-numItemsPerRow*rowN;
				float itemLeft=x+5+itemN*itemH;
				float itemTop=y+5+rowN*itemV;
				g.FillRectangle(new SolidBrush(GetColor(i)),itemLeft,itemTop,labelHeight,labelHeight);
				g.DrawRectangle(graphPen,itemLeft,itemTop,labelHeight,labelHeight);
				itemLeft+=(labelHeight+5);
				if(graphSeries.Count==1 && this.bShowDataValueInLegend)
				{
					g.DrawString(tmpSeries.GetData(i).ToString(),legendFont,graphBrush,itemLeft,itemTop);
					itemLeft+=(maxValueLength+5);
				}
				g.DrawString(graphLegend.GetLegendText(i),legendFont,this.graphBrush,itemLeft,itemTop);
			}
			return (int)y;
		}
		/// <summary>
		/// Draws axes, value ticks, grid lines and category labels. The value axis is vertical in
		/// vertical alignment and horizontal otherwise, with the axis titles swapping sides. Tick
		/// spacing is (axis length - 5)/numTicks, the same length-minus-5 scale DrawBarSeries uses,
		/// so bar ends line up with ticks.
		/// </summary>
		private void DrawAxis(Graphics g)
		{
            Pen darkPen=new Pen(new SolidBrush(Color.Black),2);
 			Pen blackPen=new Pen(new SolidBrush(Color.Black),1);
 			Pen grayPen=new Pen(new SolidBrush(Color.DarkGray),1);
			Pen ltGrayPen=new Pen(new SolidBrush(Color.LightGray),1);
        
			// X and Y axis
			if(this.is3D)
			{
				this.depth=(float)(this.yAxisHeight*depthRatio);
				xApexPoint+=depth;
				yApexPoint-=depth;
				xAxisWidth-=depth;
				yAxisHeight-=depth;
			}

			g.DrawLine(darkPen,xApexPoint-1,yApexPoint+1, xApexPoint-1, yApexPoint-yAxisHeight+1);
			g.DrawLine(darkPen,xApexPoint-1,yApexPoint+1, xApexPoint+xAxisWidth-1, yApexPoint+1);
			// Front axes get stubs of depth*0.2 past the corner, and diagonals join front and back
			// at the origin, the top of the value axis and the end of the category axis, closing
			// the box.
			if(this.is3D)
			{
				yApexPoint+=depth;
				xApexPoint-=depth;
				g.DrawLine(darkPen,xApexPoint,yApexPoint+depth*0.2f,xApexPoint,yApexPoint-yAxisHeight);
				g.DrawLine(darkPen,xApexPoint-depth*0.2f,yApexPoint,xApexPoint+xAxisWidth,yApexPoint);
				g.DrawLine(darkPen,xApexPoint,yApexPoint,xApexPoint+depth,yApexPoint-depth);
				g.DrawLine(darkPen,xApexPoint,yApexPoint-yAxisHeight,xApexPoint+depth,yApexPoint-yAxisHeight-depth);

				g.DrawLine(darkPen,xApexPoint+xAxisWidth,yApexPoint,xApexPoint+xAxisWidth+depth,yApexPoint-depth);				
				g.DrawLine(darkPen,xApexPoint+depth,yApexPoint-yAxisHeight-depth,
					xApexPoint+xAxisWidth+depth,yApexPoint-yAxisHeight-depth);
				g.DrawLine(darkPen,xApexPoint+xAxisWidth+depth,yApexPoint-yAxisHeight-depth,
					xApexPoint+xAxisWidth+depth,yApexPoint-depth);
			}
			int len_xAxisLabel;
			int len_yAxisLabel;
			double maxTickSpace;
			if(this.graphAlignment==AlignType.VERTICAL_ALIGN)
			{
						len_xAxisLabel=(int)g.MeasureString(this.axisXLabel,axisFont).Width;
						len_yAxisLabel=(int)g.MeasureString(this.axisYLabel,sideFont).Width;
						// The Y title is drawn rotated and centred along the axis at x=5; the X
						// title sits one tick-font line plus two 5 px gaps below the axis.
						g.DrawString(axisYLabel,sideFont,graphBrush,5,yApexPoint-yAxisHeight/2-len_yAxisLabel/2,new StringFormat(StringFormatFlags.DirectionVertical));
                        xFont=new Font(this.fontFamily,xTickFontSize,FontStyle.Regular,GraphicsUnit.Pixel);
						g.DrawString(axisXLabel,axisFont,graphBrush,xApexPoint+xAxisWidth/2-len_xAxisLabel/2,yApexPoint+5+xFont.GetHeight(g.DpiY)+5);

						// Tick i sits i*maxTickSpace above the apex and is labelled
						// minTick+i*tickSpace. Example: a 205 px axis with 4 ticks spaces them 50
						// px apart. The label is raised 6 px toward its tick.
						maxTickSpace=(yAxisHeight-5)/numTicks;
						if(!inRedraw)
						{
							yFont=new Font(this.fontFamily,yTickFontSize,FontStyle.Regular,GraphicsUnit.Pixel);
							for(int i=1;i<=numTicks; i++)
							{
								tickYLocation=(int)(yApexPoint-i*maxTickSpace);
								if(this.is3D)
									g.DrawLine(blackPen,xApexPoint-depth*0.2f,tickYLocation,xApexPoint,tickYLocation);
								else g.DrawLine(blackPen,xApexPoint-4,tickYLocation,xApexPoint+3,tickYLocation);
								if(this.graphHasGridLines)
								{
									if(!is3D)
										g.DrawLine(grayPen,xApexPoint,tickYLocation,xApexPoint+xAxisWidth,tickYLocation);
									else
									{
										g.DrawLine(grayPen,xApexPoint,tickYLocation,xApexPoint+depth,tickYLocation-depth);
										g.DrawLine(grayPen,xApexPoint+depth,tickYLocation-depth,xApexPoint+xAxisWidth+depth,tickYLocation-depth);
									}

								}
								string tickText=Convert.ToString(minTick+i*tickSpace);
								g.DrawString(tickText,yFont,graphBrush,xApexPoint-5-(int)g.MeasureString(tickText,yFont).Width,tickYLocation-6);
							
								// 3D adds a half-step tick between each pair, at (i -
								// 0.5)*maxTickSpace above the apex, with lighter grid lines.
								if(this.is3D)
								{
									float midTickY=(float)(yApexPoint-i*maxTickSpace*0.5-(i-1)*maxTickSpace*0.5);
									g.DrawLine(blackPen,xApexPoint-depth*0.2f,midTickY,xApexPoint,midTickY);
									if(this.graphHasGridLines)
									{
										g.DrawLine(ltGrayPen,xApexPoint,midTickY,xApexPoint+depth,midTickY-depth);
										g.DrawLine(ltGrayPen,xApexPoint+depth,midTickY-depth,xApexPoint+xAxisWidth+depth,midTickY-depth);
									}
								}
							}
                            string minTickText;
							// The baseline label shows minTick only when it is positive, otherwise
							// 0.
							if(this.minTick>0)
								minTickText=Convert.ToString(minTick);
							else minTickText="0";
							g.DrawString(minTickText,yFont,graphBrush,xApexPoint-5-(int)g.MeasureString(minTickText,yFont).Width,yApexPoint-6);
						}
						// With one series and axis legend labels, categories are data items named
						// by legend text, each in a slot barWidth + barWidth/seriesSize wide, the
						// step DrawBarSeries uses; n such slots span the axis exactly. Otherwise
						// each series is labelled at the centre of an equal share of the axis.
						if(this.graphSeries.Count==1&&this.bShowAxisLegendLabel)
						{
							float barWidth=this.xAxisWidth/(this.seriesSize+1);
							float axisBarWidth=(barWidth/seriesSize);
							float barMaxHeight;
							barT=yApexPoint+8;
							string seriesLabel;
							barMaxHeight=barWidth+axisBarWidth;
							float labelHeight=xFont.GetHeight(g.DpiY);
							for(int i=0; i<this.seriesSize;i++)
							{
								seriesLabel=graphLegend.GetLegendText(i);
								g.DrawString(seriesLabel,xFont,this.graphBrush,new RectangleF(xApexPoint+i*barMaxHeight,
									barT,barMaxHeight,labelHeight),this.centerStringFormat);
							}
							return;
						}
						else
						{
							for(int i=1; i<=this.graphSeries.Count; i++)
							{
								tmpSeries=(GraphSeries)graphSeries[i-1];
								seriesSpace=this.xAxisWidth/(this.graphSeries.Count==0?1:this.graphSeries.Count);
								tickXLocation=this.xApexPoint+(i*seriesSpace-seriesSpace/2);
								// 3D category ticks go on slot boundaries with a depth diagonal;
								// flat ones go at slot centres.
								if(!is3D)
								{
									g.DrawLine(blackPen,tickXLocation,yApexPoint-3,tickXLocation,yApexPoint+4);
								}
								else
								{
									g.DrawLine(blackPen,xApexPoint+i*seriesSpace,yApexPoint+this.depth*0.2f,xApexPoint+i*seriesSpace,yApexPoint);
									g.DrawLine(blackPen,xApexPoint+i*seriesSpace,yApexPoint,xApexPoint+i*seriesSpace+this.depth,yApexPoint-this.depth);
								}
								string xlabel=tmpSeries.GetLabel();
								g.DrawString(xlabel,xFont,graphBrush,tickXLocation-(int)g.MeasureString(xlabel,xFont).Width/2,yApexPoint+8);
							}
						}
						return;
			}
						// Horizontal alignment: the value axis runs along the bottom, so
						// axisXLabel becomes the rotated title at the left and axisYLabel the
						// title under the axis.
						len_xAxisLabel=(int)g.MeasureString(axisYLabel,axisFont).Width;
						len_yAxisLabel=(int)g.MeasureString(axisXLabel,sideFont).Width;
						g.DrawString(axisXLabel,sideFont,graphBrush,5,yApexPoint-yAxisHeight/2-len_yAxisLabel/2,new StringFormat(StringFormatFlags.DirectionVertical));
						yFont=new Font(this.fontFamily,yTickFontSize,FontStyle.Regular,GraphicsUnit.Pixel);
					    xFont=new Font(this.fontFamily,xTickFontSize,FontStyle.Regular,GraphicsUnit.Pixel);
						g.DrawString(axisYLabel,axisFont,graphBrush,xApexPoint+xAxisWidth/2-len_xAxisLabel/2,yApexPoint+5+yFont.GetHeight(g.DpiY)+5);
						
						// Value ticks are spaced along x as in the vertical case. labelFont starts
						// as yFont and becomes xFont when tick labels are drawn; the baseline
						// label at the apex is redrawn on every pass with it.
						maxTickSpace=(xAxisWidth-5)/numTicks;
						for(int i=1;i<=numTicks; i++)
						{
							this.tickXLocation=xApexPoint+(int)(i*maxTickSpace);
							if(!is3D)
							{
								g.DrawLine(blackPen,tickXLocation,yApexPoint-3,tickXLocation,yApexPoint+4);
							}
							else
							{
								g.DrawLine(blackPen,tickXLocation,yApexPoint,tickXLocation+depth,yApexPoint-depth);
							}
							Font labelFont=yFont;//y axis label font
							if(!this.inRedraw)
							{
								if(this.graphHasGridLines) //draw grid lines
								{
									if(!is3D)
										g.DrawLine(grayPen,tickXLocation,yApexPoint,tickXLocation,yApexPoint-yAxisHeight);
									else
									{
										g.DrawLine(grayPen,tickXLocation,yApexPoint,tickXLocation+depth,yApexPoint-depth);
										g.DrawLine(grayPen,tickXLocation+depth,yApexPoint-depth,tickXLocation+depth,yApexPoint-yAxisHeight-depth);
									}
								}
								string tickText=Convert.ToString(minTick+i*tickSpace);
								labelFont=xFont;
								g.DrawString(tickText,xFont,graphBrush,tickXLocation-(int)g.MeasureString(tickText,xFont).Width/2,yApexPoint+8);
							}
							string tickText2;
							if(minTick>0)
								tickText2=minTick.ToString();
							else tickText2="0";
							g.DrawString(tickText2,labelFont,graphBrush,xApexPoint-(int)g.MeasureString(tickText2,labelFont).Width/2,yApexPoint+8);
				
							// 3D half-step ticks fall at (i - 0.5)*maxTickSpace right of the apex.
							if(is3D)
							{
								float midTickX=(float)(xApexPoint+i*maxTickSpace*0.5+(i-1)*maxTickSpace*0.5);
								g.DrawLine(blackPen,midTickX,yApexPoint+depth*0.2f,midTickX,yApexPoint);
								if(this.graphHasGridLines)
								{
									g.DrawLine(ltGrayPen,midTickX,yApexPoint,midTickX+depth,yApexPoint-depth);
									g.DrawLine(ltGrayPen,midTickX+depth,yApexPoint-depth,midTickX+depth,yApexPoint-yAxisHeight-depth);
								}
							}
						
						}

						// One series with axis legend labels: legend texts name the data items up
						// the left side, spaced barHeight + barHeight/seriesSize apart to match
						// the single-series bars in DrawBarSeries; index i-1 lands in slot i from
						// the bottom.
						if(this.graphSeries.Count==1 && this.bShowAxisLegendLabel)
						{
							float barHeight=yAxisHeight/(this.seriesSize+1);
							float axisBarHeight=barHeight+barHeight/seriesSize;
							for(int i=1; i<=this.seriesSize;i++)
								g.DrawString(graphLegend.GetLegendText(i-1),yFont,this.graphBrush,xApexPoint-5-g.MeasureString(graphLegend.GetLegendText(i-1),yFont).Width,
									yApexPoint-i*axisBarHeight+axisBarHeight/2);
							return;
						}

						// Otherwise each series gets an equal share of the axis height, series 1
						// at the bottom; in 3D the tick moves to the top of its slot with a depth
						// diagonal.
						for(int i=1; i<=this.graphSeries.Count; i++)
						{
							tmpSeries=(GraphSeries)graphSeries[i-1];
							seriesSpace=yAxisHeight/(this.graphSeries.Count==0?1:this.graphSeries.Count);
							if(is3D)
							{
                                tickYLocation=yApexPoint-i*seriesSpace;
								g.DrawLine(blackPen,xApexPoint-depth*0.2f,tickYLocation,xApexPoint,tickYLocation);
								g.DrawLine(blackPen,xApexPoint,tickYLocation,xApexPoint+depth,yApexPoint-i*seriesSpace-depth);
							}
							else
							{
								tickYLocation=yApexPoint-(i*seriesSpace-seriesSpace/2);
								g.DrawLine(blackPen,xApexPoint-4,tickYLocation,xApexPoint+3,tickYLocation);
							}

							if(!this.inRedraw)
							{
								string ylabel=tmpSeries.GetLabel();
								g.DrawString(ylabel,yFont,graphBrush,xApexPoint-5-(int)g.MeasureString(ylabel,yFont).Width,
								yApexPoint-i*seriesSpace+seriesSpace/2-yFont.GetHeight(g.DpiY)/2);
							}
						} // for
					
		}
		/// <summary>
		/// Both bar types and both pie types share one drawer that branches on is3D inside, while
		/// the two line types have separate drawers.
		/// </summary>
		private void DrawSeries(Graphics g)
		{
			switch(graphType)  
			{
				case GraphType.BAR_GRAPH:
				case GraphType.BAR_GRAPH_3D:
					this.DrawBarSeries(g);
					break;
				case GraphType.PIE_GRAPH:
				case GraphType.PIE_GRAPH_3D:
					this.DrawPieSeries(g);
					break;
				case GraphType.LINE_GRAPH:
					this.DrawLineSeries(g);
					break;
				case GraphType.LINE_GRAPH_3D:
					this.Draw3DLineSeries(g);
					break;
			}
		}
		/// <summary>
		/// Fills and outlines one bar and records its edges in barL, barT, barR and barB. In 3D it
		/// adds a right face darker and a top face lighter by valueEffect3D, each a parallelogram
		/// pushed depth up and right. Example: color (200, 30, 100) gives a right face of (160, 0,
		/// 60) and a top of (240, 70, 140).
		/// </summary>
		private void DrawOneBar(Graphics g, float left, float top, float Width, float Height, Color color)
		{
			this.barL=left;
			this.barT=top;
			this.barR=barL+Width;
			this.barB=barT+Height;
            SolidBrush barBrush=new SolidBrush(color);
            g.FillRectangle(barBrush,barL,barT,Width,Height);         
            g.DrawRectangle(this.graphPen,barL,barT,Width,Height);
			if(this.is3D)
			{
                this.red=color.R;  
                this.green=color.G;
                this.blue=color.B;
                int r=red-valueEffect3D;
                int green=this.green-valueEffect3D;
                int blue=this.blue-valueEffect3D;
				if(r<0)
					r=0;
				if(green<0)
					green=0;
				if(blue<0)
					blue=0;
				Color darkSideColor=Color.FromArgb(r,green,blue);
				SolidBrush darkSideBrush=new SolidBrush(darkSideColor);
			    PointF[] darkPoints={new PointF(this.barR,this.barT),new PointF(this.barR,this.barB),
					    new PointF(barR+depth,barB-depth),new PointF(barR+depth,barT-depth)};
			    g.FillPolygon(darkSideBrush,darkPoints);
			    g.DrawPolygon(this.graphPen,darkPoints);

				r=red+this.valueEffect3D;
				green=this.green+this.valueEffect3D;
				blue=this.blue+this.valueEffect3D;
				if(r>255)
					r=255;
				if(green>255)
					green=255;
				if(blue>255)
					blue=255;
				Color lightSideColor=Color.FromArgb(r,green,blue);
				SolidBrush lightSideBrush=new SolidBrush(lightSideColor);
				PointF[] lightPoints={new PointF(this.barL,this.barT),new PointF(this.barR,this.barT),
											   new PointF(this.barR+depth,this.barT-depth),new PointF(barL+depth,barT-depth)};
				g.FillPolygon(lightSideBrush,lightPoints);
				g.DrawPolygon(this.graphPen,lightPoints);
			}
		}
		/// <summary>
		/// Draws a value tag on a leader line above the top centre of a vertical bar or past the
		/// middle of a horizontal bar's right end. In 3D the anchor moves by half the depth to the
		/// middle of the top face or beyond the side face. The text uses xFont, which DrawAxis
		/// creates.
		/// </summary>
		private void DrawOneBarLabel(Graphics g,float left, float top, float Width, float Height, string data)
		{
			this.barL=left;
			this.barT=top;
			this.barR=barL+Width;
			this.barB=barT+Height;
			if(is3D)
			{
				if(this.graphAlignment==AlignType.VERTICAL_ALIGN)
				{
					barL+=(Width+depth)/2;
					barT-=depth/2;
				}
				else
				{
					barL=barR+depth/2;
					barT+=(Height-depth)/2;
				}
			}
			else
			{
				if(this.graphAlignment==AlignType.VERTICAL_ALIGN)
					barL+=Width/2;
				else
				{
					barL=barR;
					barT+=Height/2;
				}
			}
			// The box is the text size plus 2 px each way.
			int width=(int)g.MeasureString(data,xFont).Width+2;
			int height=(int)xFont.GetHeight(g.DpiY)+2;			
			SolidBrush textBrush=new SolidBrush(Color.Yellow);
			// Vertical: the leader rises height+2 px, just into a box whose bottom is one box
			// height above the anchor. Horizontal: the leader runs height-2 px right and the box
			// is centred on the anchor. Text is drawn 2 px down inside the yellow box.
			if(this.graphAlignment==AlignType.VERTICAL_ALIGN)
			{
				g.DrawLine(this.graphPen,barL,barT,barL,barT-height-2);
				Rectangle labelRect = new Rectangle((int)barL-width/2,(int)barT-height*2,width,height);
				g.DrawRectangle(this.graphPen,labelRect);
				g.FillRectangle(textBrush,labelRect);
				labelRect.Y+=2;
				g.DrawString(data,xFont,this.graphBrush,labelRect,this.centerStringFormat);
			}
			else
			{
				g.DrawLine(this.graphPen,barL,barT,barL+height-2,barT);
				Rectangle labelRect=new Rectangle((int)barL+height-2,(int)barT-height/2,width,height);
				g.DrawRectangle(this.graphPen,labelRect);
				g.FillRectangle(textBrush,labelRect);
				labelRect.Y+=2;
				g.DrawString(data,xFont,this.graphBrush,labelRect,this.centerStringFormat);
			}
		}
		/// <summary>
		/// Draws all bars first and then all data labels in a second pass, so no label is hidden by
		/// a later bar. Negative values are skipped and bar lengths are capped at the axis length.
		/// Colors follow data index s, so bar s of every category matches legend item s.
		/// </summary>
		private void DrawBarSeries(Graphics g)
		{
			// yScale is (yAxisHeight-5)/(maxTick-minTick), which, with maxTick = minTick +
			// numTicks*tickSpace, equals DrawAxis's tick spacing per unit.
			if(this.graphAlignment==AlignType.VERTICAL_ALIGN)
			{
				double yScale=0; 
				yScale=(yAxisHeight-5)*1.0/(maxTick-minTick);
				// Single series: each data item is its own category. barWidth is xAxisWidth/(n+1)
				// and the gap barWidth/n, so n steps of width plus gap fill the axis. Example: 300
				// px and 5 items give 50 px bars with 10 px gaps, the first starting 5 px from the
				// apex.
				if(this.graphSeries.Count==1)
				{
					this.barWidth=this.xAxisWidth/(this.seriesSize+1);
					float barSpace=(this.barWidth/seriesSize);
					this.tmpSeries=(GraphSeries)graphSeries[0];
					for(this.s=0;this.s<seriesSize;this.s++)
					{
						if(this.tmpSeries.GetData(this.s)>=0)
						{
							this.barHeight=this.GetBarHeight(this.tmpSeries.GetData(this.s),yScale);
							this.barL=this.xApexPoint+barSpace/2+this.s*(this.barWidth+barSpace);
							if(this.barHeight>this.yAxisHeight)
								this.barHeight=this.yAxisHeight;
							this.barT=yApexPoint-this.barHeight;
							this.DrawOneBar(g,this.barL,this.barT,this.barWidth,this.barHeight,GetColor(this.s));						
						}
					}
					if(bShowBarDataLabel)
					{
						for(this.s=0;this.s<seriesSize;this.s++)
						{
							if(this.tmpSeries.GetData(this.s)>=0)
							{
								this.barHeight=this.GetBarHeight(this.tmpSeries.GetData(this.s),yScale);
								this.barL=this.xApexPoint+barSpace/2+this.s*(this.barWidth+barSpace);
								// A capped bar's label sits at the top of the axis.
								if(this.barHeight>this.yAxisHeight)
									this.barT=yApexPoint-this.yAxisHeight;
								else
									this.barT=yApexPoint-this.barHeight;
								this.DrawOneBarLabel(g,this.barL,this.barT,this.barWidth,this.barHeight,this.tmpSeries.GetData(this.s).ToString());						
							}
						}
					}
					return;
				}
				// Several series: each gets an equal slot, and its bars form a group centred on
				// the slot using 60% of it, or 80% in 3D. Example: a 100 px slot with 4 items
				// gives int(60/4) = 15 px bars, a 60 px group starting 30 px left of the slot
				// centre.
				this.seriesSpace=this.xAxisWidth/(this.graphSeries.Count==0?1:this.graphSeries.Count);
				if(is3D)
					this.barWidth=(int)(this.seriesSpace*0.8/this.seriesSize);
				else this.barWidth=(int)(this.seriesSpace*0.6/this.seriesSize);
				this.dataPlotSize=this.seriesSize*this.barWidth;

				for(this.x=1;this.x<=this.graphSeries.Count;this.x++)
				{
					this.tmpSeries=(GraphSeries)graphSeries[this.x-1];
					this.tickXLocation=this.xApexPoint+(this.x*this.seriesSpace-this.seriesSpace/2);
					for(this.s=0;this.s<this.seriesSize;this.s++)
					{
						if(this.tmpSeries.GetData(this.s)>=0)
						{
							this.barHeight=this.GetBarHeight(this.tmpSeries.GetData(this.s),yScale);
							this.barL=this.tickXLocation-this.dataPlotSize/2+this.s*this.barWidth;
							if(this.barHeight>this.yAxisHeight)
								this.barHeight=this.yAxisHeight;
							this.barT=yApexPoint-this.barHeight;
							this.DrawOneBar(g,this.barL,this.barT,this.barWidth,this.barHeight,GetColor(this.s));						
						}
					}//for
				}//for
				if(bShowBarDataLabel)
				{
					for(this.x=1;this.x<=this.graphSeries.Count;this.x++)
					{
						this.tmpSeries=(GraphSeries)graphSeries[this.x-1];
						this.tickXLocation=this.xApexPoint+(this.x*this.seriesSpace-this.seriesSpace/2);
						for(this.s=0;this.s<this.seriesSize;this.s++)
						{
							if(this.tmpSeries.GetData(this.s)>=0)
							{
								this.barHeight=this.GetBarHeight(this.tmpSeries.GetData(this.s),yScale);
								this.barL=this.tickXLocation-this.dataPlotSize/2+this.s*this.barWidth;
								if(this.barHeight>this.yAxisHeight)
									this.barT=yApexPoint-this.yAxisHeight;
								else
									this.barT=yApexPoint-this.barHeight;
								this.DrawOneBarLabel(g,this.barL,this.barT,this.barWidth,this.barHeight,this.tmpSeries.GetData(this.s).ToString());						
							}
						}//for
					}//for
				}
			}
			else
			{
				// Horizontal alignment mirrors the vertical logic: the scale runs along x,
				// barHeight holds the bar thickness and barWidth the length, and bars grow right
				// from xApexPoint.
				double xScale=0; 
				xScale=(xAxisWidth-5)*1.0/(maxTick-minTick);
				if(this.graphSeries.Count==1)
				{
					// Single series: item 0 sits lowest and later items stack upward, with
					// thickness yAxisHeight/(n+1) and gaps of that divided by n.
					this.barHeight=this.yAxisHeight/(this.seriesSize+1);
					float barSpace=(this.barHeight/seriesSize);
					this.tmpSeries=(GraphSeries)graphSeries[0];
					for(this.s=0;this.s<seriesSize;this.s++)
					{
						if(this.tmpSeries.GetData(this.s)>=0)
						{
							this.barWidth=this.GetBarHeight(this.tmpSeries.GetData(this.s),xScale);
							this.barT=yApexPoint+barSpace/2-(this.s+1)*(barHeight+barSpace);
							if(this.barWidth>this.xAxisWidth)
								this.barWidth=this.xAxisWidth;
							this.DrawOneBar(g,this.xApexPoint,this.barT,this.barWidth,this.barHeight,GetColor(this.s));						
						}
					}//for
					if(bShowBarDataLabel)
					{
						for(this.s=0;this.s<seriesSize;this.s++)
						{
							if(this.tmpSeries.GetData(this.s)>=0)
							{
								this.barWidth=this.GetBarHeight(this.tmpSeries.GetData(this.s),xScale);
								this.barT=yApexPoint+barSpace/2-(this.s+1)*(barHeight+barSpace);
								if(this.barWidth>this.xAxisWidth)
									this.barWidth=this.xAxisWidth;								
								this.DrawOneBarLabel(g,this.xApexPoint,this.barT,this.barWidth,this.barHeight,this.tmpSeries.GetData(this.s).ToString());						
							}
						}//for
					}
					return;
				}
				// Within each series group, item 0 is the bottom bar and each later item moves one
				// bar thickness up.
				this.seriesSpace=this.yAxisHeight/(this.graphSeries.Count==0?1:this.graphSeries.Count);
				if(is3D)
					this.barHeight=(int)(this.seriesSpace*0.8/this.seriesSize);
				else this.barHeight=(int)(this.seriesSpace*0.6/this.seriesSize);
				this.dataPlotSize=this.seriesSize*this.barHeight;

				for(this.y=1;this.y<=this.graphSeries.Count;this.y++)
				{
					this.tmpSeries=(GraphSeries)graphSeries[y-1];
					this.tickYLocation=yApexPoint-(y*this.seriesSpace-this.seriesSpace/2);
					for(this.s=0;this.s<this.seriesSize;this.s++)
					{
						if(tmpSeries.GetData(this.s)<0)
							continue;
						this.barWidth=this.GetBarHeight(tmpSeries.GetData(this.s),xScale);
						this.barT=this.tickYLocation+this.dataPlotSize/2-(this.s+1)*this.barHeight;
						if(this.barWidth>this.xAxisWidth)
							this.barWidth=this.xAxisWidth;
						this.DrawOneBar(g,this.xApexPoint,this.barT,this.barWidth,this.barHeight,GetColor(this.s));						
					}//for
				}//for
				if(bShowBarDataLabel)
				{
					for(this.y=1;this.y<=this.graphSeries.Count;this.y++)
					{
						this.tmpSeries=(GraphSeries)graphSeries[this.y-1];
						this.tickYLocation=this.yApexPoint-(this.y*this.seriesSpace-this.seriesSpace/2);
						for(this.s=0;this.s<this.seriesSize;this.s++)
						{
							if(this.tmpSeries.GetData(this.s)<0)
								continue;
							this.barWidth=this.GetBarHeight(this.tmpSeries.GetData(this.s),xScale);
							this.barT=this.tickYLocation+this.dataPlotSize/2-(this.s+1)*this.barHeight;
							if(this.barWidth>this.xAxisWidth)
								this.barWidth=this.xAxisWidth;
							this.DrawOneBarLabel(g,this.xApexPoint,this.barT,this.barWidth,this.barHeight,this.tmpSeries.GetData(this.s).ToString());						
						}//for
					}//for
				}
			}
		}
		/// <summary>
		/// Per slice: the arc end point on the top disc and on the shadow disc, start and sweep in
		/// degrees, the quadrant of the end angle, the face color and the darker shadow color. 3D
		/// side faces are built from consecutive entries.
		/// </summary>
		private struct pieAngle
		{
			public float topX;
			public float topY;
			public float bottomX;
			public float bottomY;
			public float startAngle;
			public float sweepAngle;
			public int quadrant;
			public Color color;
			public Color shadowColor;
			public pieAngle(float tx, float ty, float bx, float by, float start, float sweep, int quad,Color c,Color sc)
			{
				this.topX=tx;
				this.topY=ty;
				this.bottomX=bx;
				this.bottomY=by;
				this.startAngle=start;
				this.sweepAngle=sweep;
				this.quadrant=quad;
				this.color=c;
				this.shadowColor=sc;
			}
		}
		/// <summary>
		/// Draws one pie per series side by side, one slice per positive value; zero and negative
		/// values stay out of both the total and the slices. Each pie goes through slice geometry
		/// and percentage labels, then leaders and label boxes, then the 3D shadow and side faces
		/// and finally the top slices. Angles follow GDI+, clockwise from the positive x axis.
		/// </summary>
		private void DrawPieSeries(Graphics g)
		{
			float total=0;
			float cumulative=0;
			float startAngle=0;
			float sweepAngle;
			float endAngle;
			float bottomX=0;
			float bottomY=0;
			float topX;
			float topY;
			float sin;
			float cos;
			float diameter;
			float pieLabelAngle;
			Pen blackPen=new Pen(Color.Black,0.1f);
			Brush blackBrush=new SolidBrush(Color.Black);
			Font labelFont = new Font(this.fontFamily,xTickFontSize,FontStyle.Regular,GraphicsUnit.Pixel);
			Font legendFont = new Font(this.fontFamily,xyLabelFontSize,FontStyle.Bold,GraphicsUnit.Pixel);
			int labelW=(int)g.MeasureString("100%",labelFont).Width;
			int labelH=(int)labelFont.GetHeight(g.DpiY);
			int labelBoxW = labelW+2;
			int labelBoxH = labelH+2;
			int pieSeparationFactor = 10;
			ArrayList pieAngleArray=new ArrayList();
			ArrayList pieLabelArray = new ArrayList();
			//legend y=yApexPoint+5


			if(this.xAxisWidth/(this.graphSeries.Count==0?1:this.graphSeries.Count)>this.yAxisHeight)
				this.seriesSpace=this.yAxisHeight;
			else this.seriesSpace=this.xAxisWidth/(this.graphSeries.Count==0?1:this.graphSeries.Count);
			if(this.displayPieLabels)
				this.seriesSpace-=(labelBoxW*2);

			// Each pie gets the smaller of its horizontal share and the vertical room, less two
			// label-box widths when labels show. diameter is half that times 10/11 and is the
			// distance from centre to edge, since the bounding square is 2*diameter wide. Example:
			// a 220 px share gives diameter 100 and a 200 px square.
			diameter=this.seriesSpace*0.5f*(pieSeparationFactor/(float)(pieSeparationFactor+1));
			GraphPieLabel gpl;
			// The shadow disc has the same size, shifted down and right by shadeHeight =
			// diameter*depthRatio.
			float shadeHeight=diameter*this.depthRatio;
			float xCenter;
			float yCenter=yApexPoint-(this.yAxisHeight/2);
			for(int j=1; j<=this.graphSeries.Count; j++)
			{
				tmpSeries=(GraphSeries)graphSeries[j-1];
				total=0;
				for(int i=0;i<seriesSize;i++)
					if(tmpSeries.GetData(i)>0)
						total+=tmpSeries.GetData(i);
				// A single pie is centred on the axis; with several, pie j is centred in the j-th
				// equal share, 5 px in from the apex.
				if(graphSeries.Count==1)
				{
					xCenter=xApexPoint+xAxisWidth/2-diameter;
				}
				else
				{
					xCenter=xApexPoint+5+(j*2-1)*(xAxisWidth/(this.graphSeries.Count==0?1:this.graphSeries.Count)/2)-diameter;
				}
				float xPieCenter=xCenter+diameter;
				Rectangle circumscribingSquare=new Rectangle((int)xCenter,(int)(yCenter-diameter),(int)(2*diameter),(int)(2*diameter));
				Rectangle shadowSquare = new Rectangle((int)(xCenter+shadeHeight),(int)(yCenter-diameter+shadeHeight),(int)(2*diameter),(int)(2*diameter));
				// The series label is centred under the pie, in the line reserved below yApexPoint
				// during layout.
				g.DrawString(tmpSeries.GetLabel(),legendFont,blackBrush, new RectangleF(xCenter,(this.yApexPoint+5),2*diameter,labelH),this.centerStringFormat);

				float shadowCenterY=yCenter+shadeHeight;
				float shadowCenterX=xPieCenter+shadeHeight;
				topX=0;
				topY=0;
				cumulative=0;
				startAngle=0;
                pieAngleArray.Clear();
				// A zero-angle sentinel at the 3 o'clock edge goes first so the side-face loop can
				// pair every slice with the boundary before it; the drawing loops start at index 1
				// to skip it.
				pieAngleArray.Add(new pieAngle(xPieCenter+diameter,yCenter,shadowCenterX+diameter,shadowCenterY,0,0,0,Color.White,Color.White));
				for(this.s=0;this.s<seriesSize;this.s++)
				{
					if(tmpSeries.GetData(this.s)>0)
					{
						int data=tmpSeries.GetData(this.s);
						cumulative+=data;
						// endAngle is cumulative and sweepAngle this slice's share. Example:
						// values 30 and 10 give total 40; the first slice sweeps 270 and ends in
						// quadrant 3, the second sweeps 90 and ends at 360, quadrant 4.
						endAngle=360*(cumulative/total);
						sweepAngle=(float)(360*(data/total));
						int quadrant=(int)(endAngle/90);
						// cos and sin are the horizontal and vertical distances of the end point
						// from the centre, computed as positive magnitudes within the quadrant and
						// then signed by hand: with y pointing down, quadrant 0 is lower right, 1
						// lower left, 2 upper left and 3 upper right. Quadrant 4 means the slice
						// ends at exactly 360.
						switch(quadrant)
						{
							case 0:
								cos=(float)(diameter*Math.Sin((90-endAngle)*0.017453277777777776));
								sin=(float)(diameter*Math.Sin(endAngle*0.017453277777777776));
								bottomX=shadowCenterX+cos;
								bottomY=shadowCenterY+sin;
								topX=xPieCenter+cos;
								topY=yCenter+sin;
								break;
							case 1:
								cos=(float)(diameter*Math.Sin((endAngle-90)*0.017453277777777776));
								sin=(float)(diameter*Math.Sin((180-endAngle)*0.017453277777777776));
								bottomX=shadowCenterX-cos;
								bottomY=shadowCenterY+sin;
								topX=xPieCenter-cos;
								topY=yCenter+sin;
								break;
							case 2:
								cos=(float)(diameter*Math.Sin((270-endAngle)*0.017453277777777776));
								sin=(float)(diameter*Math.Sin((endAngle-180)*0.017453277777777776));
								bottomX=shadowCenterX-cos;
								bottomY=shadowCenterY-sin;
								topX=xPieCenter-cos;
								topY=yCenter-sin;
								break;
							case 3:
								cos=(float)(diameter*Math.Sin((endAngle-270)*0.017453277777777776));
								sin=(float)(diameter*Math.Sin((360-endAngle)*0.017453277777777776));
								bottomX=shadowCenterX+cos;
								bottomY=shadowCenterY-sin;
								topX=xPieCenter+cos;
								topY=yCenter-sin;
								break;
							case 4:
								bottomX=xPieCenter+diameter;
								bottomY=yCenter;
								topX=shadowCenterX+diameter;
								topY=shadowCenterY;
								break;
						}
						// The shadow color is the slice color darkened by valueEffect3D per
						// channel, clamped at 0.
						this.red=this.GetColor(this.s).R-this.valueEffect3D;
						this.green=this.GetColor(this.s).G-this.valueEffect3D;
						this.blue=this.GetColor(this.s).B-this.valueEffect3D;
						if(red<0)
							red=0;
						if(green<0)
							green=0;
						if(blue<0)
							blue=0;
						pieAngleArray.Add(new pieAngle(topX,topY,bottomX,bottomY,startAngle,sweepAngle,quadrant,
							GetColor(this.s),Color.FromArgb(this.red,this.green,this.blue)));
						if(this.displayPieLabels) //create pie labels
						{				
							// The leader runs from the centre along the slice's middle angle out
							// to 1.1 times diameter, found by rotating a point on the 0 degree ray
							// about the centre. The box corner is placed so the box extends away
							// from the pie: right and down in quadrant 0, left and down in 1, left
							// and up in 2, right and up otherwise.
							pieLabelAngle=startAngle+sweepAngle/2;
							quadrant=(int)(pieLabelAngle/90);
							System.Drawing.PointF stationaryPoint=new PointF(xPieCenter,yCenter);
							float lineLength=xPieCenter+diameter+diameter/pieSeparationFactor;
							PointF[] rotationPoint = {new PointF(lineLength,yCenter)};
							System.Drawing.Drawing2D.Matrix m=new System.Drawing.Drawing2D.Matrix();
							m.Reset();
							m.RotateAt(pieLabelAngle,stationaryPoint);
							m.TransformPoints(rotationPoint);
							 gpl=new GraphPieLabel();
							gpl.lineXStart=(int)xPieCenter;
							gpl.lineYStart=(int)yCenter;
							gpl.lineXEnd=(int)rotationPoint[0].X;
							gpl.lineYEnd=(int)rotationPoint[0].Y;
							switch(quadrant)
							{
								case 0:
									gpl.topLeftX=gpl.lineXEnd;
									gpl.topLeftY=gpl.lineYEnd;
									break;
								case 1:
									gpl.topLeftX=gpl.lineXEnd-labelBoxW;
									gpl.topLeftY=gpl.lineYEnd;
									break;
								case 2:
									gpl.topLeftX=gpl.lineXEnd-labelBoxW;
									gpl.topLeftY=gpl.lineYEnd-labelBoxH;
									break;
							   default:
									gpl.topLeftX=gpl.lineXEnd;
									gpl.topLeftY=gpl.lineYEnd-labelBoxH;
									break;
							}
							// Percentages are rounded one by one, e.g. 30 of 40 gives 75%, so the
							// labels need not add up to 100.
							gpl.pieLabel=((int)System.Math.Round(data*100/total)).ToString()+"%";
							gpl.labelQuadrant=quadrant;
							gpl.color=this.GetColor(this.s);
							pieLabelArray.Add(gpl);
						}
						startAngle+=sweepAngle;
					}//if
				}// for
				bool fullCircle=false;
				int x=0;
				int y=0;
				// Only the sentinel means no positive value: a full circle in color 0 is drawn
				// instead, labelled 0 % to the left of the pie.
				if(pieAngleArray.Count==1) //graph is 0%
				{
					this.red=this.GetColor(0).R-this.valueEffect3D;
					this.green=this.GetColor(0).G-this.valueEffect3D;
					this.blue=this.GetColor(0).B-this.valueEffect3D;
					if(red<0)
						red=0;
					if(green<0)
						green=0;
					if(blue<0)
						blue=0;
					pieAngleArray.Add(new pieAngle(xPieCenter+diameter,yCenter,shadowCenterX+diameter,
						shadowCenterY,0,360,4,GetColor(0),Color.FromArgb(this.red,this.green,this.blue)));
					gpl=new GraphPieLabel();
					gpl.pieLabel="0 %";
					gpl.labelQuadrant=4;
					gpl.color=this.GetColor(0);
					gpl.lineXStart=(int)xPieCenter;
					gpl.lineYStart=(int)yCenter;
					gpl.lineXEnd=(int)(xPieCenter-diameter-(diameter/pieSeparationFactor));
					gpl.lineYEnd=(int)yCenter;
					gpl.topLeftX=gpl.lineXEnd-labelBoxW;
					gpl.topLeftY=gpl.lineYEnd-labelBoxH;
					pieLabelArray.Add(gpl);
					fullCircle=true;
					x=gpl.lineXEnd;
					y=gpl.lineYEnd;
				}
				if(this.displayPieLabels)
				{
					Pen tmpPen=blackPen;
					int numPieLabels=0;
					// Each label is checked against those already placed; if its top-left corner
					// lies strictly inside one of their boxes it moves one box height down
					// (quadrants 0 and 1) or up (otherwise), and the check restarts from the first
					// label. Leaders start at the centre; slices are filled later, so only the
					// part outside the disc stays visible.
					foreach(GraphPieLabel gp in pieLabelArray) 
					{
						int init=0;
						int i=0;
						while(init<numPieLabels)
						{
							GraphPieLabel gp2=(GraphPieLabel) pieLabelArray[i];
							if(gp.topLeftX>gp2.topLeftX && gp.topLeftX<gp2.topLeftX+labelBoxW &&
								gp.topLeftY>gp2.topLeftY && gp.topLeftY<gp2.topLeftY+labelBoxH)
							{
								if(gp.labelQuadrant<2)
								{
									gp.topLeftY=gp2.topLeftY+labelBoxH;
									gp.lineYEnd=gp2.lineYEnd+labelBoxH;
								}
								else
								{
									gp.topLeftY=gp2.topLeftY-labelBoxH;
									gp.lineYEnd=gp2.lineYEnd-labelBoxH;
								}
								init=0;
								i=0;
							}
							else
							{
								init++;
								i++;
							}
						}
						g.DrawLine(tmpPen,gp.lineXStart,gp.lineYStart,gp.lineXEnd,gp.lineYEnd);
						numPieLabels++;
					}

					// Boxes are drawn in a second pass so they cover any leader crossing them. A
					// 100% label marks a full circle and saves its leader end for the line drawn
					// after the slices.
					foreach(GraphPieLabel gp in pieLabelArray) 
					{
						Rectangle labelRect=new Rectangle(gp.topLeftX,gp.topLeftY,labelBoxW,labelBoxH);
						g.DrawRectangle(tmpPen,labelRect);
						g.FillRectangle(new SolidBrush(Color.Yellow),labelRect);
						labelRect.X+=2;
						labelRect.Y+=2;
						g.DrawString(gp.pieLabel,labelFont,blackBrush,labelRect,this.centerStringFormat);
						if(gp.pieLabel=="100%")
						{
							fullCircle=true;
							x=gp.lineXEnd;
							y=gp.lineYEnd;
						}
					}
					pieLabelArray.Clear();
				}
				// 3D: shadow slices are filled first, then one quadrilateral per boundary joins
				// both centres to the boundary's points on both discs. For the boundary ending
				// entry s-1, quadrants 1 and 2 take the shadow of the slice ending there, 3 and 4
				// that of the slice starting there; quadrant 0, the sentinel included, picks
				// between them after a -45 degree rotation.
				if(this.is3D)
				{
					for(this.s=1; this.s<pieAngleArray.Count; this.s++)
					{
						pieAngle pa=(pieAngle) pieAngleArray[this.s];
						g.FillPie(new SolidBrush(pa.shadowColor),shadowSquare,pa.startAngle,pa.sweepAngle);
					}

					for(this.s=1;this.s<pieAngleArray.Count;this.s++) 
					{
						pieAngle pa1=(pieAngle) pieAngleArray[this.s-1];
						pieAngle pa2=(pieAngle) pieAngleArray[this.s];
                        PointF[] quadrants={new PointF(xPieCenter,yCenter),new PointF(shadowCenterX,shadowCenterY),new PointF(pa1.bottomX,pa1.bottomY),new PointF(pa1.topX,pa1.topY)};
						if(pa1.quadrant==0)
						{
							PointF[] rotationPoint={new PointF(shadowCenterX,shadowCenterY),new PointF(pa1.bottomX,pa1.bottomY)};
							System.Drawing.Drawing2D.Matrix m=new System.Drawing.Drawing2D.Matrix();
							m.Reset();
							m.Rotate(-45);
							m.TransformPoints(rotationPoint);
							if(rotationPoint[1].Y<rotationPoint[0].Y)
								g.FillPolygon(new SolidBrush(pa2.shadowColor),quadrants);
							else
								g.FillPolygon(new SolidBrush(pa1.shadowColor),quadrants);							
						}
						else if(pa1.quadrant<3)
						{
							g.FillPolygon(new SolidBrush(pa1.shadowColor),quadrants);
						}
						else 
						{
							g.FillPolygon(new SolidBrush(pa2.shadowColor),quadrants);
						}
					}
				}
				// Top slices go last so they hide the inner parts of the shadow, the side faces
				// and the leaders.
				for(this.s=1;this.s<pieAngleArray.Count;this.s++) //draw the pie slices
				{
					pieAngle pa2=(pieAngle) pieAngleArray[this.s];
					g.FillPie(new SolidBrush(pa2.color),circumscribingSquare,pa2.startAngle,pa2.sweepAngle);
				}
				// Draws a horizontal line of length diameter rightward from the saved leader end.
				if(fullCircle)
				{
					g.DrawLine(blackPen,x+diameter,y,x,y);
				}
			}
		}
		/// <summary>
		/// Draws one polyline per data index s, visiting the series in order as x positions, so
		/// each line joins value s of every series; every line begins at the axis origin. Segments
		/// come first, then markers of radius lineWidth+1 in the line color with an outline, so
		/// they sit on top of that line's segments.
		/// </summary>
		private void DrawLineSeries(Graphics g)
		{
			float lineRadius=this.lineWidth+1;
			for(this.s=0; this.s<seriesSize; this.s++)
			{
				seriesSpace=xAxisWidth/(graphSeries.Count==0?1:graphSeries.Count);
				this.lastXLoc=xApexPoint;
				this.lastYLoc=yApexPoint;
				for(this.x=1; this.x<=this.graphSeries.Count; this.x++)
				{
					tmpSeries=(GraphSeries)this.graphSeries[x-1];
					tickXLocation=this.xApexPoint+(x*this.seriesSpace-this.seriesSpace/2);
					// Value to y: the offset from minTick scaled by
					// (yAxisHeight-10)/(maxTick-minTick), plus the category number. Example: apex
					// 260, axis 210 px, range 0 to 100 and value 50 in category 1 give 260 -
					// 50*200/100 + 1 = 161.
					float newY=(int)(yApexPoint-(tmpSeries.GetData(s)-this.minTick)*1.0*((this.yAxisHeight-10)*1.0)/(maxTick-minTick)+this.x); //+this.x for distinct points
					g.DrawLine(new Pen(this.GetColor(this.s),this.lineWidth),lastXLoc+this.lineWidth,lastYLoc,tickXLocation-3,newY-1);
					lastXLoc=tickXLocation;
					lastYLoc=newY;
				}
				for(this.x=1; this.x<=this.graphSeries.Count; this.x++) 
				{
					tmpSeries=(GraphSeries)this.graphSeries[x-1];
					tickXLocation=this.xApexPoint+(x*this.seriesSpace-this.seriesSpace/2);
					float newY=(int)(yApexPoint-(tmpSeries.GetData(s)-this.minTick)*1.0*((this.yAxisHeight-10)*1.0)/(maxTick-minTick)+this.x);//+this.x for distinct points
					g.FillEllipse(new SolidBrush(this.GetColor(this.s)),tickXLocation-lineRadius,newY-lineRadius,lineRadius*2,lineRadius*2);
					g.DrawEllipse(this.graphPen,tickXLocation-lineRadius,newY-lineRadius,lineRadius*2,lineRadius*2);
				}
			}
		}
		/// <summary>
		/// Draws each data index as a ribbon of flat quads, one per step between consecutive
		/// series, starting from the apex offset by line3DXBase and line3DYBase. Index series is
		/// pushed back by (seriesSize-series)*depth/seriesSize, so index 0 sits deepest, and each
		/// ribbon is depth/seriesSize thick. Negative values are skipped without moving the start
		/// point, so the next quad spans the gap.
		/// </summary>
		private void Draw3DLineSeries(Graphics g)
		{
			for(int series=0; series<seriesSize; series++)
			{
				this.lastXLoc=xApexPoint+line3DXBase;
				this.lastYLoc=yApexPoint-line3DYBase;
				this.seriesSpace=xAxisWidth/(graphSeries.Count==0?1:graphSeries.Count);
				for(int point=1; point<=this.graphSeries.Count; point++)
				{
					this.tmpSeries=(GraphSeries)this.graphSeries[point-1];
					this.tickXLocation=xApexPoint+(point*this.seriesSpace-this.seriesSpace/2);
					if(this.tmpSeries.GetData(series)>=0)
					{
						tickXLocation=xApexPoint+(point*this.seriesSpace-this.seriesSpace/2);
						this.barHeight=0;
						// The scale maps the tick range onto the full yAxisHeight; a positive
						// value that truncates below one pixel is lifted to int(scale).
						double scale=0;
						if(maxTick-minTick!=yAxisHeight)
							scale=this.yAxisHeight*1.0/((maxTick-minTick)*1.0);
						else scale=1;
						this.barHeight=(int)((tmpSeries.GetData(series)-minTick)*1.0*scale);
						if(this.tmpSeries.GetData(series)-this.minTick>0 && this.barHeight<1)
							this.barHeight=(int)scale; //make sure that otherwise 0 bars get drawn
						if(this.barHeight>yApexPoint)
							this.barHeight=(int)((maxTick-minTick)*scale)+5; //a dirty hack
					    float barTop=yApexPoint-this.barHeight;

						Color darkSideColor=GetColor(series);
						this.red=darkSideColor.R;  
						this.green=darkSideColor.G ;
						this.blue=darkSideColor.B ;

						// The ribbon outline is traced first; the filled polygon drawn below then
						// covers it and is outlined with graphPen.
						Pen pointPen=new Pen(Color.Black,1);
						PointF[] points={new PointF(lastXLoc+(seriesSize-series)*(depth/seriesSize),lastYLoc-(seriesSize-series)*(depth/seriesSize)),
											 new PointF(tickXLocation+(seriesSize-series)*(depth/seriesSize),barTop-(seriesSize-series)*(depth/seriesSize)),
											 new PointF(tickXLocation+(seriesSize-series)*(depth/seriesSize)-depth/seriesSize,
											 barTop-(seriesSize-series)*(depth/seriesSize)+depth/seriesSize),
											 new PointF(lastXLoc+(seriesSize-series)*(depth/seriesSize)-depth/seriesSize,
											 lastYLoc-(seriesSize-series)*(depth/seriesSize)+depth/seriesSize),
											 new PointF(lastXLoc+(seriesSize-series)*(depth/seriesSize),
											 lastYLoc-(seriesSize-series)*(depth/seriesSize))};
						g.DrawLines(pointPen,points);

						int r=red+this.valueEffect3D;
						int green=this.green+this.valueEffect3D;
						int blue=this.blue+this.valueEffect3D;
						if(r>255)
							r=255;
						if(green>255)
							green=255;
						if(blue>255)
							blue=255;
						Color lightSideColor=Color.FromArgb(r,green,blue);

						r=red-this.valueEffect3D-20;
						green=this.green-this.valueEffect3D-20;
						blue=this.blue-this.valueEffect3D-20;
						if(r<0)
							r=0;
						if(green<0)
							green=0;
						if(blue<0)
							blue=0;
						Color veryDarkSideColor=Color.FromArgb(r,green,blue);

						// Face shade follows the slope, with dx the step right and dy the rise. A
						// rise equal to dx, 45 degrees, draws only an edge line; a rise steeper
						// than a positive step, or the mirrored case with dx below zero, fills
						// darkened by 60 per channel; all others fill lightened by 40, clamped to
						// 0..255.
						float dx=tickXLocation-lastXLoc;
						float dy=lastYLoc-barTop;
						if(dx==dy)
							g.DrawLine(pointPen,tickXLocation+(seriesSize-series)*(depth/seriesSize),barTop-(seriesSize-series)*(depth/seriesSize), tickXLocation+
								(seriesSize-series)*(depth/seriesSize)-depth/seriesSize,barTop-(seriesSize-series)*(depth/seriesSize)+depth/seriesSize);
						else if((dx>dy && dx<0) || (dx<dy && dx>0))
						{
							points=new PointF[4];
							points[0]=new PointF(lastXLoc+(seriesSize-series)*(depth/seriesSize),lastYLoc-(seriesSize-series)*(depth/seriesSize));
							points[1]=new PointF(lastXLoc+(seriesSize-series)*(depth/seriesSize)-depth/seriesSize,
							lastYLoc-(seriesSize-series)*(depth/seriesSize)+depth/seriesSize);
							points[2]=new PointF(tickXLocation+(seriesSize-series)*(depth/seriesSize)-depth/seriesSize,
							barTop-(seriesSize-series)*(depth/seriesSize)+depth/seriesSize);
							points[3]=new PointF(tickXLocation+(seriesSize-series)*(depth/seriesSize),barTop-(seriesSize-series)*(depth/seriesSize));
							g.FillPolygon(new SolidBrush(veryDarkSideColor),points);
							g.DrawPolygon(this.graphPen,points);
						}
						else
						{
							points=new PointF[4];
							points[0]=new PointF(lastXLoc+(seriesSize-series)*(depth/seriesSize),lastYLoc-(seriesSize-series)*(depth/seriesSize));
							points[1]=new PointF(lastXLoc+(seriesSize-series)*(depth/seriesSize)-depth/seriesSize,
							lastYLoc-(seriesSize-series)*(depth/seriesSize)+depth/seriesSize);
							points[2]=new PointF(tickXLocation+(seriesSize-series)*(depth/seriesSize)-depth/seriesSize,
							barTop-(seriesSize-series)*(depth/seriesSize)+depth/seriesSize);
							points[3]=new PointF(tickXLocation+(seriesSize-series)*(depth/seriesSize),barTop-(seriesSize-series)*(depth/seriesSize));
							g.FillPolygon(new SolidBrush(lightSideColor),points);
							g.DrawPolygon(this.graphPen,points);
						}
						// The current top becomes the start of the next quad for this index.
						lastXLoc=tickXLocation;
						lastYLoc=barTop;
					}
				}
			}
		}
	}
}
