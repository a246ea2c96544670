/*
 * Tic placements 0 to 3; TicBoth's 3 equals TicNear | TicFar.
 */
namespace STRIPLib
{
    public enum enumTrackTics
    {
        TicNone = 0,
        TicNear = 1,
        TicFar = 2,
        TicBoth = 3,
    }
}
