/*
 * Compiles WHILE and UNTIL loops, with the test either before or after the body, into labels and
 * conditional jumps. Init tells the Do form from the While form by child count, and tells where
 * the test sits by whether the first child is a compiler unit (a statement block). CreateTokens
 * makes a new ContinueLabel and ExitLabel on each call and keeps them in the public properties.
 * ExitLabel is always placed after the whole loop. In the test-first layout the condition jumps
 * out to ExitLabel; in the test-last layout it jumps back to the body.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;
using System;
using System.Linq;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class ConditionalLoopCompilerUnit : CompilerUnit, ILoop
    {
        private CompilerUnit _condition;
        private CompilerUnit _statements;
        private bool _isUntil;
        private bool _isConditionFirst;
        private bool _isDo;

        private string _loopName;
        private string _continueLabel;
        private string _exitLabel;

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

        public bool IsUntil
        {
            get { return _isUntil; }
            set { _isUntil = value; }
        }

        public bool IsConditionFirst
        {
            get { return _isConditionFirst; }
            set { _isConditionFirst = value; }
        }

        public bool IsDo
        {
            get { return _isDo; }
            set { _isDo = value; }
        }

        public string LoopName
        {
            get { return _loopName; }
            set { _loopName = value; }
        }

        public string ContinueLabel
        {
            get { return _continueLabel; }
            set { _continueLabel = value; }
        }

        public string ExitLabel
        {
            get { return _exitLabel; }
            set { _exitLabel = value; }
        }
        
        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
            // A node with fewer than five children is the Do form; LoopName records "Do" or
            // "While" to match.
            IsDo = treeNode.ChildNodes.Count < 5;
            LoopName = IsDo ? "Do" : "While";

            // A statement block as the first child means the body comes before the test, as in DO
            // ... LOOP UNTIL c: the children are statements, keyword, condition.
            if (treeNode.ChildNodes[0].AstNode is CompilerUnit)
            {
                IsConditionFirst = false;
                IsUntil = treeNode.ChildNodes[1].Token.ValueString.ToLower() == "until";
                Condition = treeNode.ChildNodes[2].AstNode as CompilerUnit;
                Statements = treeNode.ChildNodes[0].AstNode as CompilerUnit;
            }
            else
            {
                IsConditionFirst = true;
                // The keyword comes before the condition here; any keyword other than "until", in
                // any case, counts as a WHILE test.
                IsUntil = treeNode.ChildNodes[0].Token.ValueString.ToLower() == "until";
                Condition = treeNode.ChildNodes[1].AstNode as CompilerUnit;
                Statements = treeNode.ChildNodes[2].AstNode as CompilerUnit;
            }
        }

        

        public override void CreateTokens(CompilerContext context)
        {
            // New labels are made on every call. ContinueLabel always sits right before the
            // condition test.
            ContinueLabel = context.CreateLabel(this);
            ExitLabel = context.CreateLabel(this);

            if (IsConditionFirst)
            {
                // ContinueLabel sits before the test, and the closing jump returns to it, so each
                // pass evaluates the condition again.
                context.AddToken(new LabelToken(ContinueLabel));
                Condition.CreateTokens(context);
                // The loop leaves when the test says stop: UNTIL jumps out when the condition is
                // true, WHILE when it is false.
                if (IsUntil)
                    context.AddToken(new GotoToken(Span, ExitLabel, DeviceCommand.JUMPIFTRUE));
                else
                    context.AddToken(new GotoToken(Span, ExitLabel, DeviceCommand.JUMPIFFALSE));
                Statements.CreateTokens(context);
                context.AddToken(new GotoToken(Span, ContinueLabel));
            }
            else
            {
                // With the test last the body always runs at least once. The conditional jump
                // returns to bodyLabel while the loop should go on: on true for WHILE, on false
                // for UNTIL.
                string bodyLabel = context.CreateLabel(this);
                context.AddToken(new LabelToken(bodyLabel));
                Statements.CreateTokens(context);
                // ContinueLabel is placed before the condition, so a jump to it runs the test and
                // does not restart the body directly.
                context.AddToken(new LabelToken(ContinueLabel));
                Condition.CreateTokens(context);
                if (IsUntil)
                    context.AddToken(new GotoToken(Span, bodyLabel, DeviceCommand.JUMPIFFALSE));
                else
                    context.AddToken(new GotoToken(Span, bodyLabel, DeviceCommand.JUMPIFTRUE));
            }
            // In the test-last layout nothing in this method jumps to ExitLabel; control reaches
            // it by falling through when the final test does not jump back.
            context.AddToken(new LabelToken(ExitLabel));
        }
    }
}
