/*
 * Six symbol values numbered 0 to 5, with NoSymbol as 0.
 */
namespace STRIPLib
{
    public enum enumSymbol
    {
        NoSymbol = 0,
        CircleSymbol = 1,
        RectangleSymbol = 2,
        TriangleSymbol = 3,
        DiamondSymbol = 4,
        UserDefinedSymbol = 5,
    }
}
