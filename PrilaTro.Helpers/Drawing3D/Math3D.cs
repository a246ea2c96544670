using System;
using System.Drawing;
using System.Linq;

namespace Drawing3D
{
    /// <summary>
    /// Static helpers that rotate and translate points. Angles are in degrees.
    /// </summary>
    class Math3D
    {
        // Constants
        private const double PIOVER180 = Math.PI / 180.0;

        /// <summary>
        /// Rotate a 3D point along the X-axis
        /// </summary>
        /// <param name="point3D">Point</param>
        /// <param name="degrees">Rotation angle</param>
        /// <returns></returns>
        public static Vector3D RotateX(Vector3D point3D, float degrees)
        {
            // Degrees to radians, e.g. 90 becomes PI/2.
            double angle = degrees * PIOVER180;
            double cos = Math.Cos(angle);
            double sin = Math.Sin(angle);

            // With this sign convention, (0, 1, 0) rotated by +90 gives (0, 0, -1).
            double tempY = (point3D.y * cos) + (point3D.z * sin);
            double tempZ = (point3D.y * -sin) + (point3D.z * cos);

            // A new vector is returned and the input is left unchanged. The results are narrowed
            // back to float.
            return new Vector3D(point3D.x, tempY, tempZ);
        }

        /// <summary>
        /// Rotate a 3D point along the Y-axis
        /// </summary>
        /// <param name="point3D">Point</param>
        /// <param name="degrees">Rotation angle</param>
        /// <returns></returns>
        public static Vector3D RotateY(Vector3D point3D, float degrees)
        {
            double angle = degrees * PIOVER180;
            double cos = Math.Cos(angle);
            double sin = Math.Sin(angle);

            // With this sign convention, (1, 0, 0) rotated by +90 gives (0, 0, -1).
            double tempX = (point3D.x * cos ) + (point3D.z * sin);
            double tempZ = (point3D.x * -sin) + (point3D.z * cos);

            return new Vector3D(tempX, point3D.y, tempZ);
        }
        
        /// <summary>
        /// Rotate a 3D point along the Z-axis
        /// </summary>
        /// <param name="point3D">Point</param>
        /// <param name="degrees">Rotation angle</param>
        /// <returns></returns>
        public static  Vector3D RotateZ(Vector3D point3D, float degrees)
        {
            double angle = degrees * PIOVER180;
            double cos   = Math.Cos(angle);
            double sin   = Math.Sin(angle);
            
            // With this sign convention, (1, 0, 0) rotated by +90 gives (0, -1, 0).
            double tempX = (point3D.x * cos) + (point3D.y * sin);
            double tempY = (point3D.x * -sin) + (point3D.y * cos);

            return new Vector3D(tempX, tempY, point3D.z);
        }

        /// <summary>
        /// Translate a 3D point from an old origin position (or 3D relationship) to a new origin position (or 3D relationship)
        /// </summary>
        /// <param name="points3D">Points</param>
        /// <param name="oldOrigin">The old origin</param>
        /// <param name="newOrigin">The new origin</param>
        /// <returns></returns> 
        public static Vector3D Translate(Vector3D points3D, Vector3D oldOrigin, Vector3D newOrigin)
        {
            // The shift is newOrigin minus oldOrigin. With old (0, 0, 0) and new (5, 0, 0), the
            // point (1, 2, 3) becomes (6, 2, 3).
            Vector3D translation = new Vector3D(newOrigin.x - oldOrigin.x, newOrigin.y - oldOrigin.y,
                                                          newOrigin.z - oldOrigin.z);

            // Unlike the rotations, this changes the passed vector in place and returns that same
            // instance.
            points3D.x += translation.x;
            points3D.y += translation.y;
            points3D.z += translation.z;

            return points3D;
        }


        /// <summary>
        /// Rotate 3D points along the X-axis
        /// </summary>
        /// <param name="points3D">Points</param>
        /// <param name="degrees">Rotation angle</param>
        /// <returns></returns>
        public static Vector3D[] RotateX(Vector3D[] points3D, float degrees)
        {
            // The caller's array is overwritten element by element and returned. An empty array
            // comes back unchanged.
            for(int i=0; i < points3D.Length; i++)
            {
                points3D[i] = RotateX(points3D[i], degrees);
            }
            return points3D;
        }

        /// <summary>
        /// Rotate 3D points along the Y-axis
        /// </summary>
        /// <param name="points3D">Points</param>
        /// <param name="degrees">Rotation angle</param>
        /// <returns></returns>
        public static Vector3D[] RotateY(Vector3D[] points3D, float degrees)
        {
            for (int i = 0; i < points3D.Length; i++)
            {
                points3D[i] = RotateY(points3D[i], degrees);
            }
            return points3D;
        }

        /// <summary>
        /// Rotate 3D points along the Z-axis
        /// </summary>
        /// <param name="points3D">Points</param>
        /// <param name="degrees">Rotation angle</param>
        /// <returns></returns>
        public static Vector3D[] RotateZ(Vector3D[] points3D, float degrees)
        {
            for (int i = 0; i < points3D.Length; i++)
            {
                points3D[i] = RotateZ(points3D[i], degrees);
            }
            return points3D;
        }

        /// <summary>
        /// Translate a 3D point from an old origin position (or 3D relationship) to a new origin position (or 3D relationship)
        /// </summary>
        /// <param name="points3D">Points</param>
        /// <param name="oldOrigin">The old origin</param>
        /// <param name="newOrigin">The new origin</param>
        /// <returns></returns>
        public static Vector3D[] Translate(Vector3D[] points3D, Vector3D oldOrigin, Vector3D newOrigin)
        {
            // Each element is shifted in place. A Vector3D that sits in two slots is therefore
            // shifted twice.
            for(int i=0; i<points3D.Length; i++)
            {
                points3D[i] = Translate(points3D[i], oldOrigin, newOrigin);
            }
            return points3D;
        }
    }
}
