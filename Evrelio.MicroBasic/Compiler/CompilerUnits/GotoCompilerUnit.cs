using System;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// Compiles goto and gosub into a jump token that refers to its target only by label name.
    /// </summary>
    public class GotoCompilerUnit : CompilerUnit
    {
        #region Properties
        private string _labelName;
        /// <summary>
        /// Gets or sets the name of the label.
        /// </summary>
        /// <value>The name of the label.</value>
        public string LabelName
        {
            get { return _labelName; }
            set { _labelName = value; }
        }

        private string _option;
        /// <summary>
        /// Gets or sets the option.
        /// </summary>
        /// <value>The option.</value>
        public string Option
        {
            get { return _option; }
            set { _option = value; }
        }

        private bool _isGoSub;
        /// <summary>
        /// Gets or sets a value indicating whether this instance is go sub.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is go sub; otherwise, <c>false</c>.
        /// </value>
        public bool IsGoSub
        {
            get { return _isGoSub; }
            set { _isGoSub = value; }
        }

        private SourceSpan _labelSpan;
        /// <summary>
        /// Gets or sets the label span.
        /// </summary>
        /// <value>The label span.</value>
        public SourceSpan LabelSpan
        {
            get { return _labelSpan; }
            set { _labelSpan = value; }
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
            // Child 0 is the keyword as written and child 1 is the label name.
            _option = treeNode.ChildNodes[0].Token.ValueString;
            _labelName = treeNode.ChildNodes[1].Token.ValueString;
            LabelSpan = treeNode.ChildNodes[1].Span;
            // The keyword is compared in lower case, so "GoSub" counts as gosub. Any other keyword
            // becomes a plain goto.
            _isGoSub = (_option.ToLower() == "gosub");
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
            // Gosub carries CALL so that a later return statement can come back here. Goto uses
            // the GotoToken default command.
            if (IsGoSub)  context.AddToken(new GotoToken(LabelSpan, LabelName, DeviceCommand.CALL));
            else context.AddToken(new GotoToken(LabelSpan, LabelName));
        }
        #endregion
    }
}
