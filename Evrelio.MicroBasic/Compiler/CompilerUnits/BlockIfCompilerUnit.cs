/*
 * Compiles a block IF, together with its else or else-if part, into a conditional jump and labels.
 * Init picks the children by position; a node with seven children holds the statements and the
 * else part one slot later than the other shape. CreateTokens emits the condition, then a
 * jump-if-false to a new else label, then the statements. Only when the else part has statements
 * does it add a jump to an exit label, which is passed to ElseIf.CreateTokens after the else label
 * is placed.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;
using System;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class BlockIfCompilerUnit : CompilerUnit
    {
        private CompilerUnit _condition;
        private CompilerUnit _statements;
        private ElseIfCompilerUnit _elseIf;

        public CompilerUnit Condition
        {
            get { return _condition; }
            set { _condition = value; }
        }

        public CompilerUnit Statements
        {
            get { return _statements; }
            set { _statements = value; }
        }

        public ElseIfCompilerUnit ElseIf
        {
            get { return _elseIf; }
            set { _elseIf = value; }
        }

        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
            _condition = treeNode.ChildNodes[1].AstNode as CompilerUnit;
            // A node with seven children has an extra element before the statements, so statements
            // and the else part sit at indices 3 and 4 instead of 2 and 3.
            if (treeNode.ChildNodes.Count == 7)
            {
                _statements = treeNode.ChildNodes[3].AstNode as CompilerUnit;
                _elseIf = treeNode.ChildNodes[4].AstNode as ElseIfCompilerUnit;
            }
            else
            {
                _statements = treeNode.ChildNodes[2].AstNode as CompilerUnit;
                _elseIf = treeNode.ChildNodes[3].AstNode as ElseIfCompilerUnit;
            }
        }

        public override void CreateTokens(CompilerContext context)
        {   
            string elseLabel = context.CreateLabel(this);
            string exitLabel = "";

            Condition.CreateTokens(context);
            // A false condition jumps over the statements. The else label is placed after the
            // optional exit jump, so the jump lands on the else part.
            context.AddToken(new GotoToken(Span, elseLabel, DeviceCommand.JUMPIFFALSE));

            Statements.CreateTokens(context);
            
            // When the else part has no statements there is nothing to skip: running off the end
            // of the statements reaches the else label and then the following code. In that case
            // exitLabel stays "" and is never used.
            if (ElseIf.HasStatements)
            {
                exitLabel = context.CreateLabel(this);
                context.AddToken(new GotoToken(Span, exitLabel));
            }

            context.AddToken(new LabelToken(elseLabel));

            if (ElseIf.HasStatements)
            {
                ElseIf.CreateTokens(context, exitLabel);
            }
        }
    }
}
