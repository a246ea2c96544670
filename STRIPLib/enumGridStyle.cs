/*
 * Grid styles 0 to 3; BothGrid's 3 equals 1 | 2, without Flags.
 */
namespace STRIPLib
{
    public enum enumGridStyle
    {
        NoGrid = 0,
        HorizontalGrid = 1,
        VerticalGrid = 2,
        BothGrid = 3,
    }
}
