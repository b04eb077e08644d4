/*
 * Keeps an ordered list of legend labels, adding one GraphLegendSet per SetLegendText call, and
 * tracks which data group gave the label with the largest byte length. Labels are read back by
 * list position, not by the stored id. Callers must therefore add them in data group order
 * starting at zero for GetLegendText to return the right one.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Collections;

namespace WFM70
{
    /// <summary>
    /// Summary description for GraphLegend.
    /// </summary>
    public class GraphLegendSet
    {
        public int legendId;
        private string legendLabel;

        public GraphLegendSet()
        {
            this.legendId = 0;
            this.legendLabel = "";
        }
        
        public void SetLegendLabel(int id, string legendText)
        {
            this.legendId = id;
            this.legendLabel = legendText;
        }
        
        public string GetLegendLabel()
        {
            return this.legendLabel;
        }
    }
    
    public class GraphLegend
    {
        int _legendLength;
        int _MaxLabelId;
        ArrayList legendLabels;
        
        public int Count
        {
            get{return legendLabels.Count;}
        }
        
        public GraphLegend()
        {
            legendLabels = new ArrayList();
            _legendLength = 0;
        }
        
        public void SetLegendText(int datagroup, string label)
        {
            GraphLegendSet gls = new GraphLegendSet();
            gls.SetLegendLabel(datagroup, label);
            legendLabels.Add(gls);
            // Length is counted in bytes of the system default encoding, not in characters, so
            // multibyte text counts longer. On a tie the earlier group is kept, because the test
            // is strictly greater.
            int cnt = System.Text.Encoding.Default.GetByteCount(label);
            if(cnt>_legendLength)
            {
                _legendLength=cnt;
                _MaxLabelId=datagroup;
            }
        }
        
        public string GetLegendText(int datagroup)
        {
            // datagroup is used as a list index; an index past the end returns an empty string
            // instead of throwing.
            if(legendLabels.Count<=datagroup  || legendLabels.Count==0)
                return "";
              
            GraphLegendSet gls = (GraphLegendSet) legendLabels[datagroup];
                        
            return gls.GetLegendLabel();
        }

        public int MaxLabelId
        {
            get{return _MaxLabelId;}
        }
        /// <summary>
        /// 범례 리스트에서 해당 범례를 삭제함.
        /// </summary>
        /// <param name="dataGroup">데이터 그룹 ID</param>
        public void Remove(int dataGroup)
        {
            // Removes by position, so every later label moves down one index and no longer matches
            // its data group number.
            legendLabels.RemoveAt(dataGroup);
        }
        /// <summary>
        /// 전체 범례를 삭제.
        /// </summary>
        public void RemoveAll()
        {
            legendLabels.Clear();
        }
    }
    
}
