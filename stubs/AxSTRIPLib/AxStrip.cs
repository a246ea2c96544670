// Stand-in for the strip-chart ActiveX control (AxSTRIPLib.AxStrip; no COM here, and Mono's AxHost needs it). A Chart
// of stubs/DataVisualization (Mono's is not implemented) drawing on its ZedGraph pane: one line per variable, X
// scrolling so that the last XSpan units up to LastX stay in view, Y fitted to the points. Its methods are named after
// the control's (STRIPLib/_DStrip.cs); OcxState only holds the designer's value.
using System.Drawing;
using System.Windows.Forms;
using ZedGraph;

namespace AxSTRIPLib
{
    public class AxStrip : System.Windows.Forms.DataVisualization.Charting.Chart
    {
        private double lastX;
        private double xSpan = 10;

        public AxStrip()
        {
            ShowView();
        }

        public AxHost.State OcxState { get; set; }

        /// <summary>The right edge of the view; a point past it moves it on.</summary>
        public double LastX
        {
            get { return lastX; }
            set { lastX = value; ShowView(); }
        }

        /// <summary>The width of the view; points that fall out of it on the left are dropped.</summary>
        public double XSpan
        {
            get { return xSpan; }
            set { xSpan = value; ShowView(); }
        }

        public void AddXY(short Index, double X, double Y)
        {
            PointPairList points = (PointPairList)Variable(Index).Points;
            points.Add(X, Y);
            if (X > lastX)
                lastX = X;
            while (points.Count > 0 && points[0].X < lastX - xSpan)
                points.RemoveAt(0);
            ShowView();
        }

        /// <summary>Clears every variable's points; their colours stay.</summary>
        public void ClearAll()
        {
            foreach (CurveItem curve in Graph.GraphPane.CurveList)
                curve.Clear();
            ShowView();
        }

        public void set_VariableColor(short VariableID, Color p1)
        {
            Variable(VariableID).Color = p1;
            Graph.Invalidate();
        }

        private CurveItem Variable(short index)
        {
            return Graph.GraphPane.CurveList[index.ToString()]
                ?? Graph.GraphPane.AddCurve(index.ToString(), new PointPairList(), Color.Black, SymbolType.None);
        }

        private void ShowView()
        {
            Graph.GraphPane.XAxis.Scale.Min = lastX - xSpan;
            Graph.GraphPane.XAxis.Scale.Max = lastX;
            Graph.AxisChange();
            Graph.Invalidate();
        }
    }
}
