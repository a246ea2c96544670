/*
 * Holds the statements of an ELSE branch, taken from the node's second child. CreateTokens emits
 * them and then the end label passed in by the enclosing ElseIf chain, so jumps to that label land
 * just after this branch.
 */
using Irony.Ast;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
  public class ElseCompilerUnit : CompilerUnit
  {
    private CompilerUnit _statements;

    public CompilerUnit Statements
    {
      get
      {
        return this._statements;
      }
      set
      {
        this._statements = value;
      }
    }

    public override void Init(ParsingContext context, ParseTreeNode treeNode)
    {
      base.Init(context, treeNode);
      this._statements = treeNode.ChildNodes[1].AstNode as CompilerUnit;
    }

    public void CreateTokens(CompilerContext context, string endLabel)
    {
      this.Statements.CreateTokens(context);
      context.AddToken( new LabelToken(endLabel));
    }
  }
}
