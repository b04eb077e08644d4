/*
 * Holds the layout of one pie chart label: a leader line from its start point to its end point,
 * the label's top-left corner, its quadrant, its text and its color. The constructor zeroes only
 * the coordinates.
 */
using System.Web;
using System.Web.UI;
using System.Drawing;

namespace WFM70
{
    /// <summary>
    /// Summary description for GraphPieLabel.
    /// </summary>
    public class GraphPieLabel
    {
        public int lineXStart;
        public int lineYStart;
        public int lineXEnd;
        public int lineYEnd;

        public int topLeftX;
        public int topLeftY;

        public int labelQuadrant;

        public string pieLabel;
        public Color color;

        public GraphPieLabel()
        {
            this.lineXStart = 0;
            this.lineYStart = 0;
            this.lineXEnd = 0;
            this.lineYEnd = 0;
            this.topLeftX = 0;
            this.topLeftY = 0;
        }
    }
}
