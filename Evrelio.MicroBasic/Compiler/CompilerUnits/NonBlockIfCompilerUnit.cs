using System;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// Compiles a single-line IF ... THEN ... with an optional ELSE.
    /// </summary>
    public class NonBlockIfCompilerUnit : CompilerUnit
    {
        #region Properties

        private CompilerUnit _condition;
        /// <summary>
        /// Gets or sets the condition.
        /// </summary>
        /// <value>The condition.</value>
        public CompilerUnit Condition
        {
            get { return _condition; }
            set { _condition = value; }
        }

        private CompilerUnit _statementTrue;
        /// <summary>
        /// Gets or sets the statement true.
        /// </summary>
        /// <value>The statement true.</value>
        public CompilerUnit StatementTrue
        {
            get { return _statementTrue; }
            set { _statementTrue = value; }
        }

        private CompilerUnit _statementFalse;
        /// <summary>
        /// Gets or sets the statement false.
        /// </summary>
        /// <value>The statement false.</value>
        public CompilerUnit StatementFalse
        {
            get { return _statementFalse; }
            set { _statementFalse = value; }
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
            // Child 1 is the condition and child 3 is the THEN statement. Child 4 is the ELSE
            // clause, which is empty when absent; its statement is child 1.
            _condition = treeNode.ChildNodes[1].AstNode as CompilerUnit;
            _statementTrue = treeNode.ChildNodes[3].AstNode as CompilerUnit;
            if (treeNode.ChildNodes[4].ChildNodes.Count > 0)
                _statementFalse = treeNode.ChildNodes[4].ChildNodes[1].AstNode as CompilerUnit;
        }

        /// <summary>
        /// Initializes the unit.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void InitializeUnit(CompilerContext context)
        {
            base.InitializeUnit(context);
            // StatementFalse is null when there is no ELSE clause.
            if (StatementFalse != null) StatementFalse.InitializeUnit(context);
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            // Emitted layout: condition; JUMPIFFALSE L1; true part; [GOTO L2]; L1:; [false part;
            // L2:]. Without ELSE, only L1 is created.
            string label = context.CreateLabel(this);
            string labelFalse = "";
            Condition.CreateTokens(context);
            context.AddToken(new GotoToken(Span, label, DeviceCommand.JUMPIFFALSE));
            StatementTrue.CreateTokens(context);
            if (StatementFalse != null)
            {
                labelFalse = context.CreateLabel(this);
                // This jump skips the false part, so the true path does not fall through into it.
                context.AddToken(new GotoToken(Span, labelFalse));
            }
            context.AddToken(new LabelToken(label));
            if (StatementFalse != null)
            {
                StatementFalse.CreateTokens(context);
                context.AddToken(new LabelToken(labelFalse));
            }
        }
        #endregion
    }
}
