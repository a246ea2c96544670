/*
 * Three bevel values: NoBevel 0, BevelRaised 1, BevelLowered 2.
 */
namespace STRIPLib
{
    public enum enumBevelStyle
    {
        NoBevel = 0,
        BevelRaised = 1,
        BevelLowered = 2,
    }
}
