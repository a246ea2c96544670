/*
 * Caption orientations: horizontal 0, vertical left 1, vertical right 2.
 */
namespace STRIPLib
{
    public enum enumCaptionOrientation
    {
        HorizontalCaption = 0,
        VerticalLeftCaption = 1,
        VerticalRightCaption = 2,
    }
}
