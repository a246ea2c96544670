/*
 * Compiler unit with no members of its own; PrintCompilerUnit prints it as a boolean.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class ToBoolCompilerUnit : CompilerUnit
    {
        #region Public methods

        #endregion
    }
}
