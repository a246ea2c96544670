/*
 * Compiles an infix binary expression, either to device tokens or to an integer at compile time.
 * Init takes the left operand, the operator token and the right operand from the node's three
 * children and maps the lower-cased operator to a device command; comparison operators map to the
 * IF* commands. CreateTokens writes the left operand, then the right operand, then the command.
 * ComputeValue evaluates the same command with C# integer arithmetic and gives -1 for a true
 * comparison and 0 for a false one.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;
using System;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class BinaryCompilerUnit : CompilerUnit
    {
        private CompilerUnit _leftOperand;
        private CompilerUnit _rightOperand;
        private DeviceCommand _command;

        public CompilerUnit LeftOperand
        {
            get { return _leftOperand; }
            set { _leftOperand = value; }
        }

        public CompilerUnit RightOperand
        {
            get { return _rightOperand; }
            set { _rightOperand = value; }
        }

        public DeviceCommand Command
        {
            get { return _command; }
            set { _command = value; }
        }

        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
            _leftOperand = treeNode.ChildNodes[0].AstNode as CompilerUnit;
            string op = treeNode.ChildNodes[1].Token.ValueString;
            _rightOperand = treeNode.ChildNodes[2].AstNode as CompilerUnit;

            // The operator is lower-cased so keywords such as "Or" or "MOD" match in any case. An
            // operator not listed keeps None: CreateTokens then emits only the two operands, and
            // ComputeValue throws.
            _command = DeviceCommand.None;
            switch (op.ToLower())
            {
                case "or":
                    {
                        _command = DeviceCommand.OR;
                        break;
                    }
                case "xor":
                    {
                        _command = DeviceCommand.XOR;
                        break;
                    }
                case "and":
                    {
                        _command = DeviceCommand.AND;
                        break;
                    }
                // Inside an expression "=" is the equality test IFEQ, not a store as in
                // AssignmentCompilerUnit.
                case "=":
                    {
                        _command = DeviceCommand.IFEQ;
                        break;
                    }
                case "<>":
                    {
                        _command = DeviceCommand.IFNE;
                        break;
                    }
                case "<":
                    {
                        _command = DeviceCommand.IFLT;
                        break;
                    }
                case "<=":
                    {
                        _command = DeviceCommand.IFLTE;
                        break;
                    }
                case ">":
                    {
                        _command = DeviceCommand.IFGT;
                        break;
                    }
                case ">=":
                    {
                        _command = DeviceCommand.IFGTE;
                        break;
                    }
                case "<<":
                    {
                        _command = DeviceCommand.LSL;
                        break;
                    }
                case ">>":
                    {
                        _command = DeviceCommand.LSR;
                        break;
                    }
                case "+":
                    {
                        _command = DeviceCommand.PLUS;
                        break;
                    }
                case "-":
                    {
                        _command = DeviceCommand.MINUS;
                        break;
                    }
                case "mod":
                    {
                        _command = DeviceCommand.MOD;
                        break;
                    }
                case "*":
                    {
                        _command = DeviceCommand.MULT;
                        break;
                    }
                case "/":
                    {
                        _command = DeviceCommand.DIV;
                        break;
                    }
            }
        }

        public override void CreateTokens(CompilerContext context)
        {
            // Left comes before right, so order-sensitive commands such as MINUS, DIV and LSL take
            // the left value as their first operand: "8 - 3" becomes 8, 3, MINUS.
            if (LeftOperand != null)
                LeftOperand.CreateTokens(context);
            if (RightOperand != null)
                RightOperand.CreateTokens(context);
            if (Command != DeviceCommand.None)
                context.AddToken(Command);
        }

        /// <summary>
        /// Both operands are evaluated recursively before the switch, so each one must override
        /// ComputeValue; the base CompilerUnit version throws NotImplementedException. For "X+4",
        /// X's value is computed, then 4, then they are added.
        /// </summary>
        public override int ComputeValue(CompilerContext context)
        {
            int leftValue = LeftOperand.ComputeValue(context);
            int rightValue = RightOperand.ComputeValue(context);
            switch (Command)
            {
                case DeviceCommand.PLUS:
                    return leftValue + rightValue;
                case DeviceCommand.MINUS:
                    return leftValue - rightValue;
                case DeviceCommand.MULT:
                    return leftValue * rightValue;
                // Integer division truncates toward zero (7 / 2 = 3, -7 / 2 = -3), and a zero
                // right value throws DivideByZeroException. The % result takes the sign of the
                // left value (-7 MOD 2 = -1).
                case DeviceCommand.DIV:
                    return leftValue / rightValue;
                case DeviceCommand.MOD:
                    return leftValue % rightValue;
                case DeviceCommand.AND:
                    return leftValue & rightValue;
                case DeviceCommand.OR:
                    return leftValue | rightValue;
                case DeviceCommand.XOR:
                    return leftValue ^ rightValue;
                // C# uses only the low five bits of an int shift count, so 1 << 33 = 2. Shifting
                // an int right keeps the sign: -8 >> 1 = -4.
                case DeviceCommand.LSL:
                    return leftValue << rightValue;
                case DeviceCommand.LSR:
                    return leftValue >> rightValue;
                // True is -1 (all bits set) and false is 0, so comparison results combine through
                // the bitwise AND, OR and XOR cases: (1 < 2) AND (3 < 4) = -1 & -1 = -1.
                case DeviceCommand.IFEQ:
                    return leftValue == rightValue ? -1 : 0;
                case DeviceCommand.IFNE:
                    return leftValue != rightValue ? -1 : 0;
                case DeviceCommand.IFGT:
                    return leftValue > rightValue ? -1 : 0;
                case DeviceCommand.IFGTE:
                    return leftValue >= rightValue ? -1 : 0;
                case DeviceCommand.IFLT:
                    return leftValue < rightValue ? -1 : 0;
                case DeviceCommand.IFLTE:
                    return leftValue <= rightValue ? -1 : 0;
                // This case is reached for None, which is left by an unrecognized operator, and
                // for any other command.
                default:
                    throw new Exception(string.Format("{0} not implemented.", Command));
            }
        }
    }
}
