/*
 * Five line styles numbered 0 to 4, with SolidLine as 0.
 */
namespace STRIPLib
{
    public enum enumVariableLineStyle
    {
        SolidLine = 0,
        DashLine = 1,
        DotLine = 2,
        DashDotLine = 3,
        DashDotDotLine = 4,
    }
}
