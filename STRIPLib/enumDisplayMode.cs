/*
 * Two display modes: PanMode is 0 and WrapMode is 1.
 */
namespace STRIPLib
{
    public enum enumDisplayMode
    {
        PanMode = 0,
        WrapMode = 1,
    }
}
