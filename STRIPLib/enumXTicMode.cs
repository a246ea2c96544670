/*
 * X tic modes: Numeric 0, Date_Time 1, Local_Date_Time 2.
 */
namespace STRIPLib
{
    public enum enumXTicMode
    {
        Numeric = 0,
        Date_Time = 1,
        Local_Date_Time = 2,
    }
}
