using Irony.Ast;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using System;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    /// <summary>
    /// The base class for every node that generates sequences of device tokens.
    /// </summary>
    public class CompilerUnit : Irony.Ast.AstNode
    {
        /// <summary>
        /// Giving this unit the flag to not allow CreateTokens
        /// </summary>
        private bool _dontCreateTokens = false;

        public virtual bool DontCreateTokens
        {
            get { return _dontCreateTokens; }
            set { _dontCreateTokens = value; }
        }

        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
            foreach (var child in treeNode.ChildNodes)
            {
                // Only children that produced an AST node are adopted, so ChildNodes indexes can
                // differ from treeNode.ChildNodes indexes.
                if (child.AstNode is AstNode)
                {
                    (child.AstNode as AstNode).Parent = this;
                    ChildNodes.Add(child.AstNode as AstNode);
                }
            }
        }

        /// <summary>
        /// Initializes the unit and its children (depth-first).
        /// </summary>
        /// <remarks>This method must not create tokens</remarks>
        public virtual void InitializeUnit(CompilerContext context)
        {
            foreach (var child in ChildNodes)
            {
                // Children that are not compiler units are skipped.
                if (child is CompilerUnit)
                    (child as CompilerUnit).InitializeUnit(context);
            }
        }

        /// <summary>
        /// Creates the output tokens.
        /// </summary>
        public virtual void CreateTokens(CompilerContext context)
        {
            // The default emits the children in source order. Units that need jumps or a different
            // order override this.
            foreach (var child in ChildNodes)
            {
                if (child is CompilerUnit)
                    (child as CompilerUnit).CreateTokens(context);
            }
        }

        /// <summary>
        /// Computes the unit's value. This can be called during the validation process
        /// to compute expressions like X+4
        /// </summary>
        public virtual int ComputeValue(CompilerContext context)
        {
            // Units that cannot be folded throw, and a BinaryCompilerUnit passes this exception up
            // to whoever folds it.
            throw new NotImplementedException(string.Format("{0} doesn't implement ComputeValue.", GetType().Name));
        }
    }

}
