/*
 * Compiles an assignment statement, plain or compound, into device tokens. Init reads the parse
 * node's three children (target variable, operator token, right-hand expression) and maps a
 * compound operator to the command that combines the old and new values. InitializeUnit prepares
 * the variable for the SetValue usage and then the right operand. CreateTokens writes operands
 * before their command: the current value (compound operators only), the right operand, the
 * combining command, and finally the store. For "x += 3" this gives: get x, 3, PLUS, set x.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class AssignmentCompilerUnit : CompilerUnit, IVariableAssignment
    {
        private VariableCompilerUnit _variable;
        private string _operator;
        private CompilerUnit _rightOperand;
        private DeviceCommand _command;

        public VariableCompilerUnit Variable
        {
            get { return _variable; }
            set { _variable = value; }
        }

        public string Operator
        {
            get { return _operator; }
            set { _operator = value; }
        }

        public CompilerUnit RightOperand
        {
            get { return _rightOperand; }
            set { _rightOperand = value; }
        }

        /// <summary>
        /// The device command, in the case of simple assignment ("=") this value is None
        /// because it is not needed.
        /// </summary>
        public DeviceCommand Command
        {
            get { return _command; }
            set { _command = value; }
        }

        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
            _variable = treeNode.ChildNodes[0].AstNode as VariableCompilerUnit;
            _operator = treeNode.ChildNodes[1].Token.ValueString;
            _rightOperand = treeNode.ChildNodes[2].AstNode as CompilerUnit;

            // None is the default and stays for "=" and for any operator not listed below, so such
            // an assignment emits neither a read of the current value nor a combining command.
            _command = DeviceCommand.None;
            switch (Operator)
            {
                case "=":
                    {
                        break;
                    }
                case "+=":
                    {
                        _command = DeviceCommand.PLUS;
                        break;
                    }
                case "-=":
                    {
                        _command = DeviceCommand.MINUS;
                        break;
                    }
                case "*=":
                    {
                        _command = DeviceCommand.MULT;
                        break;
                    }
                case "/=":
                    {
                        _command = DeviceCommand.DIV;
                        break;
                    }
                case "<<=":
                    {
                        _command = DeviceCommand.LSL;
                        break;
                    }
                case ">>=":
                    {
                        _command = DeviceCommand.LSR;
                        break;
                    }
            }
        }

        public override void InitializeUnit(CompilerContext context)
        {
            // The variable is initialized with the SetValue usage for every operator, compound
            // ones included.
            Variable.InitializeUnit(context, CompilerVariableUsage.SetValue);
            // RightOperand is null when the third parse child's AstNode is not a CompilerUnit,
            // because the "as" cast in Init yields null.
            if (RightOperand != null)
                RightOperand.InitializeUnit(context);
        }

        public override void CreateTokens(CompilerContext context)
        {
            // The current value goes first so that it is the left operand of the command: "x -= 2"
            // becomes get x, 2, MINUS, set x, which computes x - 2 and not 2 - x.
            if (Command != DeviceCommand.None)
                Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
            if (RightOperand != null)
                RightOperand.CreateTokens(context);
            if (Command != DeviceCommand.None)
                context.AddToken(Command);
            // The store is always the last token, after the new value has been produced.
            Variable.CreateTokens(context, CompilerVariableUsage.SetValue);
        }
    }
}
