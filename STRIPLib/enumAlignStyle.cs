/*
 * Three alignment values: AlignLeft 0, AlignRight 1, AlignCenter 2.
 */
namespace STRIPLib
{
    public enum enumAlignStyle
    {
        AlignLeft = 0,
        AlignRight = 1,
        AlignCenter = 2,
    }
}
