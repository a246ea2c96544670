/*
 * Holds a camera position vector, which starts at the origin.
 */
namespace Drawing3D
{
    class Camera
    {
        public Vector3D position = new Vector3D();

        public Camera()
        {
        }
    }
}
