/*
 * Handle styles 0 to 3; BothHandles' 3 equals 1 | 2, without Flags.
 */
namespace STRIPLib
{
    public enum enumHandleStyle
    {
        NoHandles = 0,
        HorizontalHandle = 1,
        VerticalHandle = 2,
        BothHandles = 3,
    }
}
