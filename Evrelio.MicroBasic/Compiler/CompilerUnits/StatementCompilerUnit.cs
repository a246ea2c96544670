/*
 * Emits the tokens of each child node that is a CompilerUnit, in order, and adds a separator text
 * line after every one. Other children are skipped and get no separator.
 */
using Irony.Ast;
using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class StatementCompilerUnit : CompilerUnit
    {
        #region Public methods

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            foreach (AstNode node in ChildNodes)
            {
                if (node is CompilerUnit)
                {
                    (node as CompilerUnit).CreateTokens(context);
                    context.AddText("'=====================================================");
                }
            }
        }
        #endregion
    }
}
