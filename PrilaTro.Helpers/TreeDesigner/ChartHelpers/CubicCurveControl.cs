using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Threading;
using System.Drawing;

namespace PrilaTro.TreeDesigner.ChartHelpers
{
    /// <summary>
    /// Draws a natural cubic spline through integer values parsed from CommandResponse, over a
    /// light grid; at least three values are needed for a curve.
    /// </summary>
    public class CubicCurveControl : Control
    {
        #region Properties
        private string _commandResponse;
        /// <summary>
        /// Gets or sets the command response.
        /// </summary>
        /// <value>The command response.</value>
        public string CommandResponse
        {
            get { return _commandResponse; }
            set 
            { 
                _commandResponse = value;
                // Every assignment reparses the string and repaints, and it is also the only point
                // where FlipHorizontal is applied.
                UpdatePoints();
            }
        }

        private List<int> _points;
        /// <summary>
        /// Gets or sets the points.
        /// </summary>
        /// <value>The points.</value>
        [Browsable(false)]
        protected List<int> Points
        {
            get { return _points; }
            set { _points = value; }
        }

        private int _plotMinimum;
        /// <summary>
        /// Gets or sets the minimum Y-value to display.
        /// </summary>
        /// <value>The minimum Y-value to display.</value>
        [DefaultValue(-500)]
        public int PlotMinimum
        {
            get { return _plotMinimum; }
            set { _plotMinimum = value; }
        }

        private int _plotMaximum;
        /// <summary>
        /// Gets or sets the maximum Y-value to display.
        /// </summary>
        /// <value>The maximum Y-value to display.</value>
        [DefaultValue(500)]
        public int PlotMaximum
        {
            get { return _plotMaximum; }
            set { _plotMaximum = value; }
        }

        private Color _gridColor;
        /// <summary>
        /// Gets or sets the color of the grid.
        /// </summary>
        /// <value>The color of the grid.</value>
        public Color GridColor
        {
            get { return _gridColor; }
            set { _gridColor = value; }
        }

        private bool _flipHorizontal;
        /// <summary>
        /// Gets or sets a value indicating whether to flip the horizonal.
        /// </summary>
        /// <value>
        /// <c>true</c> if [flip horizontal]; otherwise, <c>false</c>.
        /// </value>
        [DefaultValue(false)]
        public bool FlipHorizontal
        {
            get { return _flipHorizontal; }
            set { _flipHorizontal = value; }
        }

        /// <summary>
        /// Gets or sets the number of vertical lines.
        /// </summary>
        /// <value>The number of vertical lines.</value>
        protected int NumVerticalLines { get; set; }
        #endregion

        #region Construction
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Timer timerUpdate;

        /// <summary>
        /// Initializes a new instance of the <see cref="CubicCurveControl"/> class.
        /// </summary>
        public CubicCurveControl()
        {
            InitializeComponent();

            // Together these styles send all painting through OnPaint into an off-screen buffer,
            // which avoids flicker on redraw.
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            SetStyle(ControlStyles.OptimizedDoubleBuffer, true);
            SetStyle(ControlStyles.UserPaint, true);

            NumVerticalLines = 16;
            // Must be non-null before UpdatePoints below, which splits this string.
            _commandResponse = "";
            _plotMinimum = -500;
            _plotMaximum = 500;
            BackColor = Color.White;
            ForeColor = Color.Red;
            GridColor = Color.LightBlue;
            _flipHorizontal = false;
            UpdatePoints();
        }
        #endregion

        #region Methods

        /// <summary>
        /// Sets the vertical lines.
        /// </summary>
        /// <param name="count">The count.</param>
        public void SetVerticalLines(int count)
        {
            NumVerticalLines = count;
            Invalidate();
        }

        /// <summary>
        /// Updates the points.
        /// </summary>
        public void UpdatePoints()
        {
            //analyze resppons
            Points = new List<int>();
            // Tokens are separated by ':'; empty and non-integer tokens are skipped, e.g.
            // "12:-40::x:7" gives 12, -40, 7.
            String[] points = CommandResponse.Split(new char[] { ':' }, StringSplitOptions.RemoveEmptyEntries);
            int value;
            foreach (String s in points)
            {
                if (!Int32.TryParse(s, out value))
                    continue;
                else
                    Points.Add(value);
            }
            // Reversal happens only here, so changing FlipHorizontal later has no effect until the
            // points are parsed again.
            if (FlipHorizontal)
                Points.Reverse();
            //reload the graph
            Invalidate();
        }

        /// <summary>
        /// Solves the tridiag.
        /// </summary>
        /// <param name="sub">The sub.</param>
        /// <param name="diag">The diag.</param>
        /// <param name="sup">The sup.</param>
        /// <param name="b">The b.</param>
        /// <param name="n">The n.</param>
        void solveTridiag(float[] sub, float[] diag, float[] sup, ref float[] b, int n)
        {
            // Thomas algorithm over indices 1..n, with index 0 unused. sub and diag are
            // overwritten and b receives the solution. It relies on diagonal dominance, which the
            // spline system has: (h[i]+h[i+1])/3 exceeds h[i]/6 + h[i+1]/6.
            for (int i = 2; i <= n; i++)
            {
                sub[i] = sub[i] / diag[i - 1];
                diag[i] = diag[i] - sub[i] * sup[i - 1];
                b[i] = b[i] - sub[i] * b[i - 1];
            }
            b[n] = b[n] / diag[n];
            for (int i = n - 1; i >= 1; --i)
            {
                b[i] = (b[i] - sup[i] * b[i + 1]) / diag[i];
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Raises the <see cref="E:System.Windows.Forms.Control.Paint"/> event.
        /// </summary>
        /// <param name="pe">A <see cref="T:System.Windows.Forms.PaintEventArgs"/> that contains the event data.</param>
        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);
            Graphics g = pe.Graphics;
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality;
            Pen gridPen = new Pen(GridColor, 1.0f);

            // Shrinking by the pen width keeps the right and bottom border inside the client area.
            g.DrawRectangle(gridPen, 0.0f, 0.0f, (float)Width - gridPen.Width, (float)Height - gridPen.Width);
            gridPen.Width = 1.0f;
            int rows = 5;

            // With 5 rows this draws 3 interior lines at 1/4, 1/2 and 3/4 of the height; the outer
            // edges come from the border.
            for (int i = 1; i < rows - 1; i++)
                g.DrawLine(gridPen, 0, Convert.ToInt32((double)i * Height / (rows - 1)), Width, Convert.ToInt32((double)i * Height / (rows - 1)));

            rows = NumVerticalLines;
            // The default of 16 gives 14 interior lines at Width/15 spacing; counts below 3 draw
            // none.
            for (int i = 1; i < rows - 1; i++)
                g.DrawLine(gridPen, Convert.ToInt32((double)i * Width / (rows - 1)), 0, Convert.ToInt32((double)i * Width / (rows - 1)), Height);

            int count = Points.Count;
            // The spline needs at least one interior point, so fewer than three values draw only
            // the grid.
            if (count < 3) return;

            Pen rotationLinePen = new Pen(ForeColor, 2.0f);
            Pen alterPen = new Pen(ForeColor, 2.0f);
            Pen lastPen = null;
            Pen currentPen = rotationLinePen;

            int segmentsPerInterval = 10;
            float[] ys = new float[count];
            float[] xs = new float[count];
             
            //Plot1
            float x1 = 0, y1 = 0;
            // Starting at 500 keeps the scale at least ±500; larger magnitudes widen it.
            int maxValue =500; 
            //Determining the max value in order to show 2 quarters on the graph
            foreach (int value in Points)
            {
                int valueAbsolute = Math.Abs(value);
                if (valueAbsolute > maxValue)
                    maxValue = valueAbsolute;
            }
            // Replaces any PlotMinimum/PlotMaximum set by callers with a range symmetric around
            // zero, so zero sits at mid-height.
            this.PlotMinimum = -(maxValue);
            this.PlotMaximum = maxValue;


            for (int i = 0; i < count; i++)
            {
                // Points are spread evenly across the full width, e.g. 5 points on 400 pixels land
                // at 0, 100, 200, 300, 400.
                xs[i] = (float)i * (float)Width / (count - 1);
                // Negation makes positive values go up, and 0.85 leaves a 7.5% margin at top and
                // bottom. With max 500 and Height 200, 500 maps to 15, 0 to 100 and -500 to 185.
                ys[i] = Height * ((-0.85f * Points[i]) - PlotMinimum) / (PlotMaximum - PlotMinimum);
            }

            float[] h = new float[count];
            float[] z = new float[count];

            // h[0] is unused; h[i] is the width of the interval ending at point i.
            for (int i = 1; i <= (count - 1); i++)
            {
                h[i] = xs[i] - xs[i - 1];
            }
            if (count > 2)
            {
                float[] sub = new float[count - 1];
                float[] diag = new float[count - 1];
                float[] sup = new float[count - 1];

                // z[0] and z[count-1] stay zero, giving a natural spline; each interior row sets
                // up the equation for one second derivative.
                for (int i = 1; i <= (count - 2); i++)
                {
                    diag[i] = (h[i] + h[i + 1]) / 3;
                    sup[i] = h[i + 1] / 6;
                    sub[i] = h[i] / 6;
                    z[i] = (ys[i + 1] - ys[i]) / h[i + 1] - (ys[i] - ys[i - 1]) / h[i];
                }
                // On return z[1..count-2] holds the second derivative at each interior point.
                solveTridiag(sub, diag, sup, ref z, count - 2);
            }

            x1 = xs[0];
            y1 = ys[0];
            try
            {
                g.DrawLine(currentPen, x1, y1, x1, y1);
            }
            catch (Exception e1)
            {
                Console.WriteLine(e1.Message + " x1={0} y1={1} x2={0} y2={1}", x1, y1);
            }

            for (int i = 1; i <= count - 1; i++)
            {
                // Each interval is drawn as 10 straight segments; at k = 10, xk equals h[i] and
                // xkk is 0, so yy1 lands exactly on ys[i].
                for (int k = 1; k <= segmentsPerInterval; k++)
                {
                    float xk = h[i] * k / segmentsPerInterval;
                    float xkk = h[i] - xk;
                    // Spline value at distance xk from the left point: linear interpolation
                    // between the two ys plus the curvature terms weighted by z.
                    float yy1 = (((-z[i - 1] / 6 * (xkk + h[i]) * xk + ys[i - 1]) * xkk +
                    (-z[i] / 6 * (xk + h[i]) * xkk + ys[i]) * xk) / h[i]);

                    float x2 = xs[i - 1] + xk;


                    // Alternates pens segment by segment; both pens have the same color and width.
                    if (lastPen == null || lastPen == alterPen)
                        currentPen = rotationLinePen;
                    else
                        currentPen = alterPen;
                    lastPen = currentPen;

                    try
                    {
                        g.DrawLine(currentPen, x1, y1, x2, yy1);
                    }
                    catch (Exception e1)
                    {
                        Console.WriteLine(e1.Message + " x1={0} y1={1} x2={2} y2={3}", x1, y1, x2, yy1);
                    }
                    x1 = x2;
                    y1 = yy1;
                }
            }
        }
        #endregion

        private void timerUpdate_Tick(object sender, EventArgs e)
        {
        }

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            // components owns timerUpdate, so disposing it also disposes the timer.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.timerUpdate = new System.Windows.Forms.Timer(this.components);
            this.SuspendLayout();
            // 
            // timerUpdate
            // 
            this.timerUpdate.Interval = 200;
            this.timerUpdate.Tick += new System.EventHandler(this.timerUpdate_Tick);
            // 
            // CubicCurveControl
            //       
            this.ResumeLayout(false);
        }
        #endregion
    }
}
