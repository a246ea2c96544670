/*
 * Turns a parsed DECLARE node into a CompilerVariable, checks its name, works out an array's
 * length at compile time, registers the variable with the compiler context and writes it out as a
 * text line. Init reads the parse-tree children and must run first. InitializeUnit then validates
 * the name and fills in Length before calling DeclareVariable. CreateTokens prints the final name,
 * length and type, so for arrays it relies on InitializeUnit having run.
 */
using System;
using Irony.Ast;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
  public class DeclareCompilerUnit : CompilerUnit
  {
    private CompilerVariable _variable;
    private SourceSpan _nameSpan;
    private SourceSpan _lengthSpan;

    public CompilerVariable Variable
    {
      get
      {
        return this._variable;
      }
      set
      {
        this._variable = value;
      }
    }

    public SourceSpan NameSpan
    {
      get
      {
        return this._nameSpan;
      }
      set
      {
        this._nameSpan = value;
      }
    }

    public SourceSpan LengthSpan
    {
      get
      {
        return this._lengthSpan;
      }
      set
      {
        this._lengthSpan = value;
      }
    }

    public CompilerUnit LengthCompilerUnit { get; set; }

    /// <summary>
    /// The child count decides the shape. Two children (name, type) make a scalar of length 1.
    /// Otherwise the children are name, length expression and type, and the result is an array.
    /// Enum.Parse ignores case, so "integer" and "INTEGER" map to the same CompilerVariableType,
    /// and a type name that is not in the enum throws here.
    /// </summary>
    public override void Init(ParsingContext context, ParseTreeNode treeNode)
    {
      base.Init(context, treeNode);
      this._variable = new CompilerVariable();
      this._variable.Name = treeNode.ChildNodes[0].Token.ValueString;
      this._nameSpan = treeNode.ChildNodes[0].Span;
      if (treeNode.ChildNodes.Count == 2)
      {
        this._variable.Type = (CompilerVariableType) Enum.Parse(typeof (CompilerVariableType), treeNode.ChildNodes[1].Token.ValueString, true);
        this._variable.Length = 1;
      }
      else
      {
        this._variable.IsArray = true;
        this._lengthSpan = treeNode.ChildNodes[1].Span;
        this._variable.Type = (CompilerVariableType) Enum.Parse(typeof (CompilerVariableType), treeNode.ChildNodes[2].Token.ValueString, true);
        this.LengthCompilerUnit = treeNode.ChildNodes[1].AstNode as CompilerUnit;
      }
    }

    /// <summary>
    /// The checks run in this order: named constant, then a leading underscore. If either fails, an
    /// error is reported and the variable is not declared.
    /// </summary>
    public override void InitializeUnit(CompilerContext context)
    {
      if (CompilerHelper.IsNamedConstant(this.Variable.Name))
      {
        context.AddError(string.Format("'{0}' is a named constant and could not be used as variable name", this.Variable.Name), this.NameSpan);
      }
      else if (this.Variable.Name.StartsWith("_"))
      {
        context.AddError(string.Format("'{0}' is not a valid variable name, variables should not start with _ character.", this.Variable.Name), this.NameSpan);
      }
      else
      {
        if (this.Variable.IsArray)
        {
          try
          {
            // The length must evaluate at compile time. Any exception from ComputeValue is
            // reported at the span of the length expression instead of stopping compilation.
            this.Variable.Length = this.LengthCompilerUnit.ComputeValue(context);
          }
          catch (Exception ex)
          {
            context.AddError(string.Format("Array length should be constant expression -> {0}", ex.Message), this.LengthSpan);
            // The declaration still goes ahead with a length of 2 after the error, so later uses
            // of the name can still resolve.
            this.Variable.Length = 2;
          }
        }
        context.DeclareVariable(this, this.Variable);
      }
    }

    public override void CreateTokens(CompilerContext context)
    {
      // For example, array "buf" with a computed length of 8 and type Integer gives "'DECLARE
      // buf[8] AS Integer". A scalar leaves out the brackets.
      context.AddText("'DECLARE {0}{1} AS {2}", this.Variable.Name, this.Variable.IsArray ? ("[" + this.Variable.Length.ToString() + "]") : "", this.Variable.Type);
    }
  }
}
