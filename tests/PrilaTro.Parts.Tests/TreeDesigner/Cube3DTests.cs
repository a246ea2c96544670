/*
 * A Cube3D is shown in a form, a subclass counts its paints, and DrawToBitmap reads the colour of
 * the centre pixel to tell which side faces the viewer. Rotation must repaint before
 * RotationChanged is raised and turn the expected side to the front.
 */
using System.Drawing;
using System.Windows.Forms;
using Drawing3D;
using Xunit;

namespace PrilaTro.Parts.Tests.TreeDesigner
{
    public class Cube3DTests
    {
        private class PaintCountingCube : Cube3D
        {
            public int Paints;

            protected override void OnPaint(PaintEventArgs e)
            {
                Paints++;
                base.OnPaint(e);
            }
        }

        private static Color Middle(Cube3D cube)
        {
            using (var picture = new Bitmap(cube.Width, cube.Height))
            {
                cube.DrawToBitmap(picture, new Rectangle(0, 0, cube.Width, cube.Height));
                // Integer halves of the size give the centre pixel.
                return picture.GetPixel(cube.Width / 2, cube.Height / 2);
            }
        }

        [Fact]
        public void RotateRepaintsTheTurnedCubeAndRaisesRotationChanged()
        {
            using (var host = new Form { ClientSize = new Size(400, 400) })
            {
                var cube = new PaintCountingCube();
                host.Controls.Add(cube);
                host.Show();
                Application.DoEvents();
                // At rest the front side faces the viewer.
                Assert.Equal(Color.FromArgb(200, 255, 200).ToArgb(), Middle(cube).ToArgb());

                int paintsBefore = cube.Paints;
                int paintsAtChange = -1;
                cube.RotationChanged += (s, e) => paintsAtChange = cube.Paints;
                // The arguments are in thousandths of a degree: 180000 in the third gives a Yaw of
                // 180.0.
                cube.Rotate(0, 0, 180000);
                // The handler records the paint count when the event fires, so the repaint has to
                // come first.
                Assert.True(paintsAtChange > paintsBefore);
                Assert.Equal(180.0, cube.Yaw);
                // Turned half round, the back side shows in the middle.
                Assert.Equal(Color.FromArgb(255, 255, 200).ToArgb(), Middle(cube).ToArgb());

                // Pitching up by 90 degrees turns the top side to the viewer.
                cube.Rotate(0, 90000, 0);
                Assert.Equal(Color.FromArgb(0, 0, 0).ToArgb(), Middle(cube).ToArgb());
            }
        }
    }
}
