/*
 * Extension helpers for System.Drawing that draw rectangles given as RectangleF, and that build,
 * stroke or fill rounded-rectangle paths.
 */
using System.Drawing;
using System.Drawing.Drawing2D;

namespace PrilaTro.TreeDesigner
{
	public static class GraphicsHelper
	{
		public static void DrawRectangle(this Graphics g, Pen pen, RectangleF rect)
		{
			g.DrawRectangle(pen, rect.X, rect.Y, rect.Width, rect.Height);
		}
		/// <summary>
		/// Builds the outline from four quarter-circle arcs in boxes of side 2·radius placed at
		/// each corner. GraphicsPath joins consecutive arcs with straight lines, and CloseFigure
		/// adds the last edge. For bounds (0,0,100,50) and radius 10 the arc boxes sit at (0,0),
		/// (80,0), (80,30) and (0,30). A radius of 0 yields a plain rectangle.
		/// </summary>
		public static GraphicsPath GetRoundedRect(RectangleF bounds, float radius)
		{
			float diameter = radius * 2.0F;
			SizeF sizeF = new SizeF(diameter, diameter);
			RectangleF arc = new RectangleF(bounds.Location, sizeF);
			GraphicsPath path = new GraphicsPath();

			if (radius == 0.0F)
			{
				path.AddRectangle(bounds);
				return path;
			}

			// top left arc 
			path.AddArc(arc, 180, 90);

			// top right arc 
			arc.X = bounds.Right - diameter;
			path.AddArc(arc, 270, 90);

			// bottom right arc 
			arc.Y = bounds.Bottom - diameter;
			path.AddArc(arc, 0, 90);

			// bottom left arc
			arc.X = bounds.Left;
			path.AddArc(arc, 90, 90);

			path.CloseFigure();
			return path;
		}

		public static void DrawRoundedRectangle(this Graphics g, Pen pen, RectangleF rect, float radius)
		{
			GraphicsPath path = GetRoundedRect(rect, radius);
			g.DrawPath(pen, path);
		}

		public static void FillRoundedRectangle(this Graphics g, Brush brush, RectangleF rect, float radius)
		{
			GraphicsPath path = GetRoundedRect(rect, radius);
			g.FillPath(brush, path);
		}
	}
}
