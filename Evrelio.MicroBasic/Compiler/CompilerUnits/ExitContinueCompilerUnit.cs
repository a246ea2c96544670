/*
 * Compiles EXIT and CONTINUE into unconditional jumps. It walks up the parent AST nodes to the
 * nearest ILoop whose LoopName matches, ignoring case, and targets that loop's exit or continue
 * label. Without an explicit loop name, it looks for "Do". If no loop matches, an error is
 * reported instead of a token.
 */
using System;
using Irony.Ast;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
  public class ExitContinueCompilerUnit : CompilerUnit
  {
    private bool _isExit;
    private string _loopName;

    public bool IsExit
    {
      get
      {
        return this._isExit;
      }
      set
      {
        this._isExit = value;
      }
    }

    public string LoopName
    {
      get
      {
        return this._loopName;
      }
      set
      {
        this._loopName = value;
      }
    }

    public override void Init(ParsingContext context, ParseTreeNode treeNode)
    {
      base.Init(context, treeNode);
      this.IsExit = treeNode.ChildNodes[0].Token.ValueString.ToLower() == "exit";
      if (treeNode.ChildNodes.Count > 1)
        this.LoopName = treeNode.ChildNodes[1].Token.ValueString;
      else
        this.LoopName = "Do";
    }

    /// <summary>
    /// The labels are read at token time, so the enclosing loop must create them before emitting
    /// its body. ForCompilerUnit does this before calling Statements.CreateTokens.
    /// </summary>
    public override void CreateTokens(CompilerContext context)
    {
      AstNode parent = this.Parent;
      ILoop loop = null;
      while (parent != null)
      {
        loop = parent as ILoop;
        if (loop != null && loop.LoopName.ToLower() == this.LoopName.ToLower())
          break;
        parent = parent.Parent;
      }
      // After a full walk without a match, parent is null, while loop may still hold the last
      // non-matching ILoop. So parent is the value that signals failure.
      if (parent == null || loop == null)
        context.AddError("No enclosing loop out of which exit or continue", this.Span);
      else if (this.IsExit)
        context.AddToken(new GotoToken(this.Span, loop.ExitLabel));
      else
        context.AddToken(new GotoToken(this.Span, loop.ContinueLabel));
    }
  }
}
