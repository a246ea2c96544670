using System;
using System.Drawing;
using System.Linq;

namespace Drawing3D
{
    /// <summary>
    /// A box of the given width (x), height (y) and depth (z), turned by RotateZ, then RotateX,
    /// then RotateY (degrees), and drawn in perspective from a camera in front of it (-z). Only
    /// the sides that face the camera are drawn.
    /// </summary>
    class Cube
    {
        // Corners 0-3 are the front side (-z), 4-7 the back side, in the same order.
        private static readonly int[][] Sides =
        {
            new[] { 0, 1, 2, 3 }, // front
            new[] { 5, 4, 7, 6 }, // back
            new[] { 3, 2, 6, 7 }, // top
            new[] { 4, 5, 1, 0 }, // bottom
            new[] { 4, 0, 3, 7 }, // left
            new[] { 1, 5, 6, 2 }  // right
        };

        private Vector3D[] corners;
        private double radius;
        private Camera camera = new Camera();

        public Color BorderColor { get; set; }
        public Brush FrontSide { get; set; }
        public Brush BackSide { get; set; }
        public Brush TopSide { get; set; }
        public Brush BottomSide { get; set; }
        public Brush LeftSide { get; set; }
        public Brush RightSide { get; set; }
        public float RotateX { get; set; }
        public float RotateY { get; set; }
        public float RotateZ { get; set; }

        public Cube(int width, int height, int depth)
        {
            float x = width / 2f, y = height / 2f, z = depth / 2f;
            corners = new[]
            {
                new Vector3D(-x, -y, -z), new Vector3D(x, -y, -z), new Vector3D(x, y, -z), new Vector3D(-x, y, -z),
                new Vector3D(-x, -y, z), new Vector3D(x, -y, z), new Vector3D(x, y, z), new Vector3D(-x, y, z)
            };
            radius = Math.Sqrt(x * x + y * y + z * z);
            // Far enough that no corner can reach the camera, whatever the rotation.
            camera.position = new Vector3D(0, 0, -3 * radius);
            BorderColor = Color.Black;
        }

        /// <summary>
        /// Draws the cube centred on center, scaled so that every rotation fits in the largest
        /// square around center that has the origin of g as a corner.
        /// </summary>
        public void DrawCube(Graphics g, Point center)
        {
            Vector3D[] points = corners.Select(c => new Vector3D(c.x, c.y, c.z)).ToArray();
            points = Math3D.RotateZ(points, RotateZ);
            points = Math3D.RotateX(points, RotateX);
            points = Math3D.RotateY(points, RotateY);
            // Camera space: the camera at the origin looking along +z.
            points = Math3D.Translate(points, camera.position, new Vector3D());

            double focal = -camera.position.z;
            // The nearest possible corner is 2 radii from the camera and shows 1.5 times its size.
            double scale = Math.Min(center.X, center.Y) * 0.9 / (1.5 * radius);
            PointF[] screen = points.Select(p => new PointF(
                (float)(center.X + p.x * focal / p.z * scale),
                (float)(center.Y - p.y * focal / p.z * scale))).ToArray();

            Brush[] brushes = { FrontSide, BackSide, TopSide, BottomSide, LeftSide, RightSide };
            using (Pen pen = new Pen(BorderColor))
            {
                for (int i = 0; i < Sides.Length; i++)
                {
                    int[] side = Sides[i];
                    // A side faces the camera when the line from the camera to its middle runs
                    // against its outward direction (from the cube's middle to the side's).
                    Vector3D middle = Average(side.Select(n => points[n]));
                    Vector3D outward = Subtract(middle, Average(points));
                    if (outward.x * middle.x + outward.y * middle.y + outward.z * middle.z >= 0)
                        continue;
                    PointF[] polygon = side.Select(n => screen[n]).ToArray();
                    if (brushes[i] != null)
                        g.FillPolygon(brushes[i], polygon);
                    g.DrawPolygon(pen, polygon);
                }
            }
        }

        private static Vector3D Average(System.Collections.Generic.IEnumerable<Vector3D> points)
        {
            Vector3D[] all = points.ToArray();
            return new Vector3D(all.Average(p => p.x), all.Average(p => p.y), all.Average(p => p.z));
        }

        private static Vector3D Subtract(Vector3D a, Vector3D b)
        {
            return new Vector3D(a.x - b.x, a.y - b.y, a.z - b.z);
        }
    }
}
