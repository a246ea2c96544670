// Stand-in for System.Windows.Forms.DataVisualization's Series, its points and the chart's other elements (see
// Chart.cs): the points are drawn, the axes' Minimum, Maximum and grid colour are applied; the rest is only held.
using System.Drawing;
using ZedGraph;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class Series
    {
        public string Name { get; set; }

        public string ChartArea { get; set; }

        public string Legend { get; set; }

        public SeriesChartType ChartType { get; set; }

        public DataPointCollection Points { get; } = new DataPointCollection();
    }

    public class DataPointCollection
    {
        internal readonly PointPairList List = new PointPairList();

        /// <summary>The chart that draws these points, once their series is on it.</summary>
        internal Chart Chart;

        public void Add(DataPoint point)
        {
            List.Add(point.Pair);
            Chart?.Redraw();
        }

        public void Clear()
        {
            List.Clear();
            Chart?.Redraw();
        }
    }

    public class DataPoint
    {
        internal readonly PointPair Pair;

        public DataPoint(double xValue, double yValue)
        {
            Pair = new PointPair(xValue, yValue);
        }
    }

    public class ChartArea
    {
        public string Name { get; set; }

        public Axis AxisX { get; } = new Axis();

        public Axis AxisY { get; } = new Axis();
    }

    public class Axis
    {
        /// <summary>NaN: fitted to the points.</summary>
        public double Minimum { get; set; } = double.NaN;

        /// <summary>NaN: fitted to the points.</summary>
        public double Maximum { get; set; } = double.NaN;

        public Grid MajorGrid { get; } = new Grid();

        public IntervalAutoMode IntervalAutoMode { get; set; }

        public int LabelAutoFitMaxFontSize { get; set; }
    }

    public class Grid
    {
        public Color LineColor { get; set; } = Color.Black;
    }

    public class Legend
    {
        public string Name { get; set; }

        public bool Enabled { get; set; } = true;

        public StringAlignment Alignment { get; set; }

        public Docking Docking { get; set; }

        public LegendStyle LegendStyle { get; set; }

        public ElementPosition Position { get; } = new ElementPosition();
    }

    public class ElementPosition
    {
        public bool Auto { get; set; } = true;

        public float X { get; set; }

        public float Y { get; set; }

        public float Width { get; set; }

        public float Height { get; set; }
    }

    public enum ChartDashStyle { NotSet, Solid }

    public enum IntervalAutoMode { VariableCount }

    public enum Docking { Top }

    public enum LegendStyle { Row }

    public enum SeriesChartType { Spline }
}
