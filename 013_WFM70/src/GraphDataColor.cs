/*
 * Pairs a data group number with a drawing color; both are set once in the constructor and read
 * back from the public fields or through GetColor.
 */
using System.Web;
using System.Web.UI;
using System.Drawing;

namespace WFM70
{
    /// <summary>
    /// Summary description for GraphDataColor.
    /// </summary>
    public class GraphDataColor
    {
        public int dataGroup;
        public Color groupColor;

        public GraphDataColor(int group, Color color)
        {
            dataGroup = group;
            groupColor = color;
        }

        public Color GetColor()
        {
            return groupColor;
        }
    }
}
