using System;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// The literals true and false.
    /// </summary>
    public class LogicalConstantCompilerUnit : CompilerUnit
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
            // Any other spelling leaves Value at its default of 0, which means false.
            switch (treeNode.ChildNodes[0].Token.ValueString.ToLower())
            {
                case "true":
                    // True is -1, with all bits set, so bitwise NOT swaps the two constants: ~(-1)
                    // = 0 and ~0 = -1.
                    Value = -1;
                    break;
                case "false":
                    Value = 0;
                    break;
            }
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            // Any nonzero value is labelled True in the listing.
            context.AddComment("{0} value.", Value == 0 ? "False" : "True");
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
