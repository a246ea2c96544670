// Stand-in for Irony.Ast.AstNode of the older Irony that the MicroBasic compiler was written for (Irony 1.5.3, the
// served package, no longer has it). Only the members the compiler units use: Init, Parent, ChildNodes and Span.
using System.Collections.Generic;
using Irony.Parsing;

namespace Irony.Ast
{
    public class AstNode
    {
        public AstNode Parent;
        public SourceSpan Span;
        public readonly List<AstNode> ChildNodes = new List<AstNode>();

        public virtual void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            Span = treeNode.Span;
            treeNode.AstNode = this;
        }
    }
}
