/*
 * Stores one chart series as a label plus a list of integer x/y pairs. Each x appears at most
 * once, because SetData overwrites an existing x instead of adding another. Lookups are linear
 * scans of that list, and IsAllZero records whether any nonzero y has been stored.
 */
using System.Web;
using System.Web.UI;
using System.Collections;

namespace WFM70
{
    public class GraphDataSet
    {
        private int xPosition;
        private int yValue;

        public GraphDataSet()
        {
            this.xPosition = 0;
            this.yValue = 0;
        }

        public void SetXPosition(int x)
        {
            this.xPosition = x;
        }

        public void SetYValue(int y)
        {
            this.yValue = y;
        }

        public int GetXData()
        {
            return this.xPosition;
        }

        public int GetYData()
        {
            return this.yValue;
        }
    }
    
    /// <summary>
    /// Summary description for GraphSeries.
    /// </summary>
    public class GraphSeries
    {
        public bool IsAllZero;
        private string seriesLabel;
        private ArrayList dataValues;
        
        public GraphSeries()
        {
            IsAllZero = true;
            dataValues = new ArrayList();
        }
        
        public void SetLabel(string label)
        {
            this.seriesLabel = label;
        }
        
        public void SetData(int xValue, int yValue)
        {
            // Once any nonzero y arrives, IsAllZero stays false, even if that point is later
            // overwritten with zero.
            if(yValue!=0)
                this.IsAllZero=false;

            foreach(GraphDataSet data in this.dataValues)
            {
                if(data.GetXData()==xValue)
                {
                    data.SetYValue(yValue);
                    return;
                }
            }
            
            GraphDataSet newData = new GraphDataSet();
            newData.SetXPosition(xValue);
            newData.SetYValue(yValue);
            this.dataValues.Add(newData);
            
        }

        public string GetLabel()
        {
            return seriesLabel;
        }
        
        /// <summary>
        /// Returns the y of the first pair whose x matches; since SetData keeps x unique, there is
        /// at most one.
        /// </summary>
        public int GetData(int xValue)
        {
            foreach(GraphDataSet data in this.dataValues)
            {
                if(data.GetXData()==xValue)
                {
                    return data.GetYData();
                }
            }
            // A missing x reads as 0, which cannot be told apart from a stored zero.
            return 0;
        }
        
        public int GetDataCount()
        {
            return this.dataValues.Count;
        }
        
        /// <summary>
        /// Reads the first stored pair; on an empty series the ArrayList indexer throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public int GetXDataValue()
        {
            return ((GraphDataSet)dataValues[0]).GetXData();
        }
        
        public int GetYDataValue()
        {
            return ((GraphDataSet)dataValues[0]).GetYData();
        }
    }
}
