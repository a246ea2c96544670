using System;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// Compiles unary minus and not.
    /// </summary>
    public class UnaryCompilerUnit : CompilerUnit
    {
        #region Properties
        private CompilerUnit _rightOperand;
        /// <summary>
        /// Gets or sets the right operand.
        /// </summary>
        /// <value>The right operand.</value>
        public CompilerUnit RightOperand
        {
            get { return _rightOperand; }
            set { _rightOperand = value; }
        }

        private DeviceCommand _command;
        /// <summary>
        /// Gets or sets the command.
        /// </summary>
        /// <value>The command.</value>
        public DeviceCommand Command
        {
            get { return _command; }
            set { _command = value; }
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
            // Child 0 is the operator and child 1 is the operand.
            string op = treeNode.ChildNodes[0].Token.ValueString;
            _rightOperand = treeNode.ChildNodes[1].AstNode as CompilerUnit;
            // Operators other than "-" and "not" leave None. CreateTokens then emits only the
            // operand, and ComputeValue throws.
            _command = DeviceCommand.None;
            switch (op.ToLower())
            {
                case "-":
                    _command = DeviceCommand.NEG;
                    break;
                case "not":
                    _command = DeviceCommand.INV;
                    break;
            }
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            // The operand's tokens come before the operator that acts on them.
            if (RightOperand != null) RightOperand.CreateTokens(context);
            if (Command == DeviceCommand.None) return;
            context.AddToken(Command);
        }

        /// <summary>
        /// Compute the literal value.
        /// </summary>
        /// <param name="context">The context.</param>
        public override int ComputeValue(CompilerContext context)
        {
            int rightValue = RightOperand.ComputeValue(context);

            // Examples: NEG of 5 gives -5. INV is bitwise: ~0 = -1, ~(-1) = 0, ~5 = -6.
            switch (Command)
            {
                case DeviceCommand.NEG:
                    // In the default unchecked context, negating int.MinValue gives int.MinValue.
                    return -rightValue;
                case DeviceCommand.INV:
                    return ~rightValue;
                default:
                    throw new Exception(string.Format("{0} not implemented.", Command));
            }
        }
        #endregion
    }
}
