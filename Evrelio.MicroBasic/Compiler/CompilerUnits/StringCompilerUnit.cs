using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// Holds string literal text only. Its own CreateTokens emits nothing. PrintCompilerUnit reads
    /// Value and emits the text itself, so a string used anywhere else produces no tokens.
    /// </summary>
    public class StringCompilerUnit : CompilerUnit
    {
        #region Properties
        private string _value;
        /// <summary>
        /// Gets or sets the value.
        /// </summary>
        /// <value>The value.</value>
        public string Value
        {
            get { return _value; }
            set { _value = value; }
        }
        #endregion

        #region Public methods

        /// <summary>
        /// Initializes the specified context.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <param name="treeNode">The tree node.</param>
        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
            _value = treeNode.Token.ValueString;
        }

        /// <summary>
        /// Initializes the unit.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void InitializeUnit(CompilerContext context)
        {
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
        }
        #endregion
    }
}
