// Stand-in for the strip-chart ActiveX control (AxSTRIPLib.AxStrip; no COM here, and Mono's AxHost needs it). A plain
// Control drawing on ZedGraph's chart (Mono's DataVisualization Chart is not implemented): one line per variable,
// X scrolling so that the last XSpan units up to LastX stay in view, Y fitted to the points. Its methods are named
// after the control's (005_STRIPLib/src/_DStrip.cs); OcxState only holds the designer's value.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using ZedGraph;

namespace AxSTRIPLib
{
    public class AxStrip : Control, ISupportInitialize
    {
        private readonly ZedGraphControl chart = new ZedGraphControl { Dock = DockStyle.Fill, IsShowContextMenu = false };
        private double lastX;
        private double xSpan = 10;

        public AxStrip()
        {
            GraphPane pane = chart.GraphPane;
            pane.Title.IsVisible = false;
            pane.XAxis.Title.IsVisible = false;
            pane.YAxis.Title.IsVisible = false;
            pane.Legend.IsVisible = false;
            pane.XAxis.MajorGrid.IsVisible = true;
            pane.YAxis.MajorGrid.IsVisible = true;
            Controls.Add(chart);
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
            foreach (CurveItem curve in chart.GraphPane.CurveList)
                curve.Clear();
            ShowView();
        }

        public void set_VariableColor(short VariableID, Color p1)
        {
            Variable(VariableID).Color = p1;
            chart.Invalidate();
        }

        private CurveItem Variable(short index)
        {
            return chart.GraphPane.CurveList[index.ToString()]
                ?? chart.GraphPane.AddCurve(index.ToString(), new PointPairList(), Color.Black, SymbolType.None);
        }

        private void ShowView()
        {
            chart.GraphPane.XAxis.Scale.Min = lastX - xSpan;
            chart.GraphPane.XAxis.Scale.Max = lastX;
            chart.AxisChange();
            chart.Invalidate();
        }

        void ISupportInitialize.BeginInit() { }

        void ISupportInitialize.EndInit() { }
    }
}
