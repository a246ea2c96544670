/*
 * Two stamp modes: ControlContext is 0 and TrackContext is 1.
 */
namespace STRIPLib
{
    public enum enumStampMode
    {
        ControlContext = 0,
        TrackContext = 1,
    }
}
