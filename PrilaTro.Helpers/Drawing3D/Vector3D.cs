/*
 * Mutable float coordinate triple. The parameterless constructor leaves all three at zero, and
 * ToString formats them as (x, y, z) using the current culture.
 */
namespace Drawing3D
{
    /// <summary>
    /// 3D Vector
    /// </summary>
    public class Vector3D
    {
        public float x;
        public float y;
        public float z;

        public Vector3D(int _x, int _y, int _z)
        {
            x = _x;
            y = _y;
            z = _z;
        }

        /// <summary>
        /// Doubles are narrowed to float, so precision beyond float is lost.
        /// </summary>
        public Vector3D(double _x, double _y, double _z)
        {
            x = (float)_x;
            y = (float)_y;
            z = (float)_z;
        }

        public Vector3D(float _x, float _y, float _z)
        {
            x = _x;
            y = _y;
            z = _z;
        }

        public Vector3D()
        {
        }

        public override string ToString()
        {
            return "(" + x.ToString() + ", " + y.ToString() + ", " + z.ToString() + ")";
        }
    }
}
