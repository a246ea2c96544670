/*
 * Models one link of an ElseIf chain. A link is empty, or wraps an Else, or holds a condition, a
 * body and the next link. Init picks the shape from the node's children. CreateTokens emits the
 * condition, a jump past the body when the condition is false, the body, and then recurses into
 * the next link. One endLabel from the caller is shared by every link in the chain.
 */
using System;
using Irony.Ast;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
  public class ElseIfCompilerUnit : CompilerUnit
  {
    private CompilerUnit _condition;
    private CompilerUnit _statements;
    private ElseIfCompilerUnit _elseIf;
    private ElseCompilerUnit _else;
    private bool _hasStatements;

    public CompilerUnit Condition
    {
      get
      {
        return this._condition;
      }
      set
      {
        this._condition = value;
      }
    }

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

    public ElseIfCompilerUnit ElseIf
    {
      get
      {
        return this._elseIf;
      }
      set
      {
        this._elseIf = value;
      }
    }

    public ElseCompilerUnit Else
    {
      get
      {
        return this._else;
      }
      set
      {
        this._else = value;
      }
    }

    public bool HasStatements
    {
      get
      {
        return this._hasStatements;
      }
      set
      {
        this._hasStatements = value;
      }
    }

    public override void Init(ParsingContext context, ParseTreeNode treeNode)
    {
      base.Init(context, treeNode);
      // A node with no children ends the chain. HasStatements false makes CreateTokens emit
      // nothing, and the previous link uses it to skip its jump to the end.
      this._hasStatements = treeNode.ChildNodes.Count > 0;
      if (!this._hasStatements)
        return;
      if (treeNode.ChildNodes[0].AstNode is ElseCompilerUnit)
      {
        this.Else = treeNode.ChildNodes[0].AstNode as ElseCompilerUnit;
      }
      else
      {
        this._condition = treeNode.ChildNodes[1].AstNode as CompilerUnit;
        // With five children, the statements and the next link sit one index later than with four,
        // at 3 and 4 instead of 2 and 3.
        if (treeNode.ChildNodes.Count == 5)
        {
          this._statements = treeNode.ChildNodes[3].AstNode as CompilerUnit;
          this._elseIf = treeNode.ChildNodes[4].AstNode as ElseIfCompilerUnit;
        }
        else
        {
          this._statements = treeNode.ChildNodes[2].AstNode as CompilerUnit;
          this._elseIf = treeNode.ChildNodes[3].AstNode as ElseIfCompilerUnit;
        }
      }
    }

    /// <summary>
    /// For "ElseIf c Then s" followed by an empty link, the output is: c, JUMPIFFALSE L, s, label
    /// L, label end. When a further branch follows, a goto end is placed after s, so the body does
    /// not fall into the next branch's code.
    /// </summary>
    public void CreateTokens(CompilerContext context, string endLabel)
    {
      if (!this.HasStatements)
        return;
      if (this.Else != null)
      {
        this.Else.CreateTokens(context, endLabel);
      }
      else
      {
        // The new label marks the start of the next link, where control goes when this condition
        // is false.
        string label = context.CreateLabel(this);
        this.Condition.CreateTokens(context);
        context.AddToken( new GotoToken(this.Span, label, DeviceCommand.JUMPIFFALSE));
        this.Statements.CreateTokens(context);
        if (this.ElseIf.HasStatements)
          context.AddToken( new GotoToken(this.Span, endLabel));
        context.AddToken( new LabelToken(label));
        if (this.ElseIf.HasStatements)
          this.ElseIf.CreateTokens(context, endLabel);
        context.AddToken( new LabelToken(endLabel));
      }
    }
  }
}
