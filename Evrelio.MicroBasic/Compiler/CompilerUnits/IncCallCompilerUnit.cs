using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// Compiles ++ or -- used as a statement: load the variable, apply ADD or SUB, store the result
    /// back. No value is left for an enclosing expression.
    /// </summary>
    public class IncCallCompilerUnit : CompilerUnit, IVariableAssignment
    {
        #region Properties

        private VariableCompilerUnit _variable;
        /// <summary>
        /// Gets or sets the object to increment/decrement.
        /// </summary>
        /// <value>The object to increment/decrement.</value>
        public VariableCompilerUnit Variable
        {
            get { return _variable; }
            set { _variable = value; }
        }

        private bool _isPostfix;
        /// <summary>
        /// Gets or sets a value indicating whether this instance is postfix.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is postfix; otherwise, <c>false</c>.
        /// </value>
        public bool IsPostfix
        {
            get { return _isPostfix; }
            set { _isPostfix = value; }
        }

        private DeviceCommand _command;
        /// <summary>
        /// Gets or sets the command to use.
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

            // The form is postfix when the variable node comes first (x++) and prefix when the
            // operator comes first (++x).
            _isPostfix = treeNode.ChildNodes[0].AstNode is VariableCompilerUnit;
            string op;
            if (_isPostfix)
            {
                Variable = treeNode.ChildNodes[0].AstNode as VariableCompilerUnit;
                op = treeNode.ChildNodes[1].Token.ValueString;
            }
            else
            {
                Variable = treeNode.ChildNodes[1].AstNode as VariableCompilerUnit;
                op = treeNode.ChildNodes[0].Token.ValueString;
            }

            // Any operator other than "--" compiles as INC.
            _command = op == "--" ? DeviceCommand.DEC : DeviceCommand.INC;
        }

        /// <summary>
        /// Initializes the unit.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void InitializeUnit(CompilerContext context)
        {
            // The variable is initialized as a write target because this unit assigns to it.
            Variable.InitializeUnit(context, CompilerVariableUsage.SetValue);
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            // Order matters: the command acts on the loaded value, and only then is the result
            // stored.
            Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
            context.AddToken(Command);
            Variable.CreateTokens(context, CompilerVariableUsage.SetValue);
        }
        #endregion
    }
}
