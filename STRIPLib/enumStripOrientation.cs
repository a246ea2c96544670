/*
 * Strip orientations: StripHorizontal is 0 and StripVertical is 1.
 */
namespace STRIPLib
{
    public enum enumStripOrientation
    {
        StripHorizontal = 0,
        StripVertical = 1,
    }
}
