// Stand-in for System.Windows.Forms.DataVisualization's Chart (Mono's copy is an empty shell: Chart.BeginInit throws
// NotImplementedException). A plain Control drawing on ZedGraph's chart: each series' points as a line, X and Y within
// the first chart area's axes where their Minimum and Maximum are set, else fitted to the points. Only the members
// PrilaTro uses; the designer's other settings (Borderline*, the legends) are only held.
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using ZedGraph;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class Chart : Control, ISupportInitialize
    {
        public Chart()
        {
            Series = new SeriesCollection(this);
            GraphPane pane = Graph.GraphPane;
            pane.Title.IsVisible = false;
            pane.XAxis.Title.IsVisible = false;
            pane.YAxis.Title.IsVisible = false;
            pane.Legend.IsVisible = false;
            pane.XAxis.MajorGrid.IsVisible = true;
            pane.YAxis.MajorGrid.IsVisible = true;
            Controls.Add(Graph);
        }

        protected internal ZedGraphControl Graph { get; } = new ZedGraphControl { Dock = DockStyle.Fill, IsShowContextMenu = false };

        public Collection<ChartArea> ChartAreas { get; } = new Collection<ChartArea>();

        public Collection<Legend> Legends { get; } = new Collection<Legend>();

        public SeriesCollection Series { get; }

        public Color BorderlineColor { get; set; }

        public ChartDashStyle BorderlineDashStyle { get; set; }

        /// <summary>Scales the axes to the first chart area's and to the points, and draws them anew.</summary>
        internal void Redraw()
        {
            if (ChartAreas.Count > 0)
            {
                Fit(Graph.GraphPane.XAxis, ChartAreas[0].AxisX);
                Fit(Graph.GraphPane.YAxis, ChartAreas[0].AxisY);
            }
            Graph.AxisChange();
            Graph.Invalidate();
        }

        private static void Fit(ZedGraph.Axis axis, Axis area)
        {
            axis.MajorGrid.Color = area.MajorGrid.LineColor;
            if (double.IsNaN(area.Minimum))
                axis.Scale.MinAuto = true;
            else
                axis.Scale.Min = area.Minimum;
            if (double.IsNaN(area.Maximum))
                axis.Scale.MaxAuto = true;
            else
                axis.Scale.Max = area.Maximum;
        }

        void ISupportInitialize.BeginInit() { }

        void ISupportInitialize.EndInit() { }
    }

    /// <summary>The chart's series: each one added gets its line on the chart.</summary>
    public class SeriesCollection : Collection<Series>
    {
        private readonly Chart chart;

        internal SeriesCollection(Chart chart)
        {
            this.chart = chart;
        }

        protected override void InsertItem(int index, Series item)
        {
            base.InsertItem(index, item);
            item.Points.Chart = chart;
            chart.Graph.GraphPane.AddCurve(item.Name, item.Points.List, Color.Blue, SymbolType.None);
            chart.Redraw();
        }
    }
}
