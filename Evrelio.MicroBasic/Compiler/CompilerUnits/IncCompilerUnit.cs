/*
 * Compiles an increment or decrement used as an expression. The variable is read, changed by the
 * command and stored, plus one extra read.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class IncCompilerUnit : IncCallCompilerUnit
    {
        #region Public methods

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
            // Postfix does the extra read before the update and prefix does it after the store, so
            // the extra value is the old value or the new one respectively.
            if (IsPostfix) Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
            context.AddToken(Command);
            Variable.CreateTokens(context, CompilerVariableUsage.SetValue);
            if (!IsPostfix) Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
        }

        #endregion
    }
}
