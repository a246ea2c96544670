using System;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// An integer literal.
    /// </summary>
    public class NumberCompilerUnit : CompilerUnit
    {
        #region Properties
        private int _value;
        /// <summary>
        /// Gets or sets the value.
        /// </summary>
        /// <value>The value.</value>
        public int Value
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
            // Convert.ToInt32 throws OverflowException for values outside the Int32 range. A
            // floating value is rounded to the nearest integer, with ties going to the even
            // number.
            Value = Convert.ToInt32(treeNode.Token.Value);
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            context.AddToken(new ConstToken(Value));
        }

        /// <summary>
        /// Compute the literal value.
        /// </summary>
        /// <param name="context">The context.</param>
        public override int ComputeValue(CompilerContext context)
        {
            // Returning the value allows constant expressions to be folded at compile time.
            return Value;
        }
        #endregion
    }
}
