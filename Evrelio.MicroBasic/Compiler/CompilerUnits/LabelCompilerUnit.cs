using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// A named jump target in the script.
    /// </summary>
    public class LabelCompilerUnit : CompilerUnit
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
            _labelName = treeNode.ChildNodes[0].Token.ValueString;
        }

        /// <summary>
        /// Initializes the unit.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void InitializeUnit(CompilerContext context)
        {
            // When the context rejects the label, this unit emits nothing, so only an accepted
            // definition produces a LabelToken.
            DontCreateTokens = !context.AddLabel(this, LabelName);
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            if (DontCreateTokens) return;

            // This is listing text only and does not affect the jump target.
            context.AddComment("Label named '{0}':", LabelName);
            context.AddToken(new LabelToken(LabelName));
        }
        #endregion
    }
}
