/*
 * Three variable types: Analog 0, Logical 1, Discrete 2.
 */
namespace STRIPLib
{
    public enum enumVariableType
    {
        Analog = 0,
        Logical = 1,
        Discrete = 2,
    }
}
