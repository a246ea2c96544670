/*
 * Windows Forms control that paints a rotated cube centred in its client area. Rotation is kept as
 * three integer milli-degree fields. Rotate stores them, repaints synchronously with Refresh and
 * then raises RotationChanged. OnPaint builds a new Cube on every paint, converts the
 * milli-degrees to degrees with the signs flipped for roll and yaw, and draws it at the control's
 * centre. Roll, Pitch and Yaw give callers the same angles in degrees.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Drawing3D
{
    public class Cube3D : System.Windows.Forms.UserControl
    {
        #region Wrap Rotate

        /// <summary>
        /// Angles are stored in thousandths of a degree, so 90000 means 90 degrees.
        /// </summary>
        protected int _MilliDegreeRoll = 0;
        protected int MilliDegreeRoll
        {
            get { return _MilliDegreeRoll; }
            set { _MilliDegreeRoll = value; }
        }

        protected int _MilliDegreeYaw = 0;
        protected int MilliDegreeYaw
        {
            get { return _MilliDegreeYaw; }
            set { _MilliDegreeYaw = value; }
        }

        protected int _MilliDegreePitch = 0;
        protected int MilliDegreePitch
        {
            get { return _MilliDegreePitch; }
            set { _MilliDegreePitch = value; }
        }

        /// <summary>
        /// Uses floating division, so 12500 milli-degrees gives 12.5.
        /// </summary>
        public double Roll
        {
            get
            {
                return MilliDegreeRoll / 1000.0;
            }
        }
        public double Pitch
        {
            get
            {
                return MilliDegreePitch / 1000.0;
            }
        }
        public double Yaw
        {
            get
            {
                return MilliDegreeYaw / 1000.0;
            }
        }

        #endregion

        #region Rotation Changed

        public event System.EventHandler RotationChanged = null;

        #endregion

        private System.ComponentModel.IContainer components = null;
        public Cube3D()
        {

            InitializeComponent();
            // UserPaint, AllPaintingInWmPaint and OptimizedDoubleBuffer let OnPaint draw the whole
            // control off-screen without flicker. ResizeRedraw repaints on every resize so the
            // cube stays centred.
            SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, true);
            SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, true);
            SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, true);
            SetStyle(System.Windows.Forms.ControlStyles.UserPaint, true);
            SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer, true);
        }



        /// <summary>
        /// Arguments are milli-degrees. The fields are set before Refresh and the event, so both
        /// the paint and any handler read the new angles.
        /// </summary>
        public void Rotate(int roll, int pitch, int yaw)
        {
            MilliDegreeRoll = roll;
            MilliDegreePitch = pitch;
            MilliDegreeYaw = yaw;

            Refresh();
            OnRotationChanged(System.EventArgs.Empty);
        }
        /// <summary>
        /// Does nothing when no handler is subscribed.
        /// </summary>
        protected void OnRotationChanged(System.EventArgs e)
        {
            if (RotationChanged != null)
                RotationChanged(this, e);
        }

        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            System.Drawing.Graphics g = e.Graphics;

            Cube cube = new Cube(200, 80, 400);
            cube.BorderColor = System.Drawing.Color.FromArgb(178, 189, 191);
            cube.TopSide = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(0, 0, 0));
            cube.BottomSide = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(200, 255, 255));
            cube.LeftSide = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 200, 255));
            cube.RightSide = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(200, 200, 255));
            cube.FrontSide = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(200, 255, 200));
            cube.BackSide = new System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(255, 255, 200));

            // Roll and yaw are negated before drawing but pitch is not: roll 30000 becomes RotateZ
            // -30.0, and pitch 30000 becomes RotateX 30.0.
            cube.RotateZ = -MilliDegreeRoll / 1000.0f; // Roll
            cube.RotateX = +MilliDegreePitch / 1000.0f;
            cube.RotateY = -MilliDegreeYaw / 1000.0f;


            // Width / 2 and Height / 2 use integer division, so a control 401 pixels wide centres
            // at x = 200.
            cube.DrawCube(g, new System.Drawing.Point(Width / 2, Height / 2));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);

        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            // 
            // Cube3D
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Name = "Cube3D";
            this.Size = new System.Drawing.Size(400, 400);
            this.ResumeLayout(false);
        }

    }

} // End Of Namespace
