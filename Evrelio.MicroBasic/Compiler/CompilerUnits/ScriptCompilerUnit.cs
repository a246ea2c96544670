/*
 * Emits the base class's tokens for the script, then an ENDPROG command after them, so ENDPROG is
 * the last token this unit adds.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class ScriptCompilerUnit : CompilerUnit
    {
        #region Public methods

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            base.CreateTokens(context);
            context.AddToken(DeviceCommand.ENDPROG);
        }
        #endregion
    }
}
