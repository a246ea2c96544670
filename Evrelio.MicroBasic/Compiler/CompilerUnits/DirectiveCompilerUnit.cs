/*
 * Handles two directive forms, "#define" and "option", matched without regard to case on the first
 * child token. A #define keeps an identifier, its span and an expression, and passes the whole
 * unit to context.AddDirective. An option line turns strict declaration on or off. A node with no
 * children leaves Command null, and InitializeUnit and CreateTokens then do nothing. Any other
 * command is stored but has no effect.
 */
using System;
using Irony.Ast;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
  public class DirectiveCompilerUnit : CompilerUnit
  {
    public string Command { get; set; }

    public string Option { get; set; }

    public string Identifier { get; set; }

    public CompilerUnit Expression { get; set; }

    public SourceSpan IdentifierSpan { get; set; }

    public override void Init(ParsingContext context, ParseTreeNode treeNode)
    {
      base.Init(context, treeNode);
      if (treeNode.ChildNodes.Count == 0)
        return;
      this.Command = treeNode.ChildNodes[0].Token.ValueString;
      switch (this.Command.ToLower())
      {
        case "#define":
          this.IdentifierSpan = treeNode.ChildNodes[1].Span;
          this.Identifier = treeNode.ChildNodes[1].Token.ValueString;
          this.Expression = treeNode.ChildNodes[2].AstNode as CompilerUnit;
          break;
        case "option":
          this.Option = treeNode.ChildNodes[1].Token.ValueString;
          break;
      }
    }

    public override void InitializeUnit(CompilerContext context)
    {
      if (this.Command == null)
        return;
      switch (this.Command.ToLower())
      {
        case "#define":
          context.AddDirective(this);
          break;
        case "option":
          // Only "explicit", in any case, sets IsStrictDeclaration to true. Any other option value
          // sets it to false.
          context.IsStrictDeclaration = this.Option.Equals("explicit", StringComparison.CurrentCultureIgnoreCase);
          break;
      }
    }

    public override void CreateTokens(CompilerContext context)
    {
      if (this.Command == null)
        return;
      switch (this.Command.ToLower())
      {
        case "#define":
          // A define adds only a text line here. It produces no executable tokens.
          context.AddText("'Pre-processor directive: {0}.", this.Identifier);
          break;
        case "option":
          context.AddText("'Compiler directive: {0} {1}.", this.Command.ToUpper(), this.Option.ToUpper());
          break;
      }
    }
  }
}
