/*
 * Severity of a compiler diagnostic: either a warning or an error.
 */
namespace Evrelio.MicroBasic.Compiler.Common
{
    public enum CompilerErrorLevel
    {
        Warning,
        Error
    }
}
