/*
 * Compiles a FOR loop in one of two forms, chosen by the keyword in child 4. The classic form
 * evaluates the end and step once into hidden variables and tests the bound on every pass. The
 * "andwhile" form treats the end expression as a condition and the step as a statement.
 * InitializeUnit validates the variables and allocates the hidden variables, and it must run
 * before CreateTokens. CreateTokens sets the loop's labels, which nested EXIT and CONTINUE units
 * read through ILoop.
 */
using System;
using Irony.Ast;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
  public class ForCompilerUnit : CompilerUnit, ILoop
  {
    private VariableCompilerUnit _variable;
    private CompilerUnit _initialValue;
    private CompilerUnit _endValue;
    private CompilerUnit _step;
    private CompilerUnit _statements;
    /// <summary>
    /// These hidden variable names come from context.CreateVariable and are set only for the
    /// classic form. They hold the end and step values computed once at loop entry.
    /// </summary>
    private string _endVariable;
    private string _stepVariable;
    /// <summary>
    /// The three labels stay null until CreateTokens runs.
    /// </summary>
    private string _continueLabel;
    private string _exitLabel;
    private string _conditionLabel;
    private VariableCompilerUnit _nextVariable;
    private bool _isNewFor;

    public VariableCompilerUnit Variable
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

    public CompilerUnit InitialValue
    {
      get
      {
        return this._initialValue;
      }
      set
      {
        this._initialValue = value;
      }
    }

    public CompilerUnit EndValue
    {
      get
      {
        return this._endValue;
      }
      set
      {
        this._endValue = value;
      }
    }

    public CompilerUnit Step
    {
      get
      {
        return this._step;
      }
      set
      {
        this._step = value;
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

    public string EndVariable
    {
      get
      {
        return this._endVariable;
      }
      set
      {
        this._endVariable = value;
      }
    }

    public string StepVariable
    {
      get
      {
        return this._stepVariable;
      }
      set
      {
        this._stepVariable = value;
      }
    }

    public string LoopName
    {
      get
      {
        return "For";
      }
    }

    public string ContinueLabel
    {
      get
      {
        return this._continueLabel;
      }
      set
      {
        this._continueLabel = value;
      }
    }

    public string ExitLabel
    {
      get
      {
        return this._exitLabel;
      }
      set
      {
        this._exitLabel = value;
      }
    }

    public string ConditionLabel
    {
      get
      {
        return this._conditionLabel;
      }
      set
      {
        this._conditionLabel = value;
      }
    }

    public VariableCompilerUnit NextVariable
    {
      get
      {
        return this._nextVariable;
      }
      set
      {
        this._nextVariable = value;
      }
    }

    public bool IsNewFor
    {
      get
      {
        return this._isNewFor;
      }
      set
      {
        this._isNewFor = value;
      }
    }

    /// <summary>
    /// Expected child layout: 1 is the loop variable, 3 the initial value, 4 the keyword, 5 the end
    /// value or condition, 6 an optional step wrapper, 7 the body and 8 an optional NEXT variable
    /// wrapper. Each wrapper has zero or one child.
    /// </summary>
    public override void Init(ParsingContext context, ParseTreeNode treeNode)
    {
      base.Init(context, treeNode);
      this.Variable = treeNode.ChildNodes[1].AstNode as VariableCompilerUnit;
      this.InitialValue = treeNode.ChildNodes[3].AstNode as CompilerUnit;
      this.IsNewFor = treeNode.ChildNodes[4].Token.ValueString.ToLower() == "andwhile";
      this.EndValue = treeNode.ChildNodes[5].AstNode as CompilerUnit;
      if (treeNode.ChildNodes[6].ChildNodes.Count > 0)
        this.Step = treeNode.ChildNodes[6].ChildNodes[0].AstNode as CompilerUnit;
      this.Statements = treeNode.ChildNodes[7].AstNode as CompilerUnit;
      if (treeNode.ChildNodes[8].ChildNodes.Count > 0)
        this.NextVariable = treeNode.ChildNodes[8].ChildNodes[0].AstNode as VariableCompilerUnit;
    }

    public override void InitializeUnit(CompilerContext context)
    {
      this.Variable.InitializeUnit(context, CompilerVariableUsage.SetValue);
      this.InitialValue.InitializeUnit(context);
      this.EndValue.InitializeUnit(context);
      if (this.Step != null)
        this.Step.InitializeUnit(context);
      // A step that is an assignment, such as "i = i + 2", must assign to the loop variable. A
      // step that is not an IVariableAssignment skips this check.
      IVariableAssignment step = this.Step as IVariableAssignment;
      if (step != null && !this.Variable.Variable.Name.Equals(step.Variable.Variable.Name, StringComparison.CurrentCultureIgnoreCase))
        context.AddError("Evaluate expression should contain the same variable as for statement", step.Variable.Span);
      this.Statements.InitializeUnit(context);
      // Only the classic form needs storage for the end and step values, because the andwhile form
      // emits the end expression directly as its test on every pass.
      if (!this.IsNewFor)
      {
        this.EndVariable = context.CreateVariable();
        this.StepVariable = context.CreateVariable();
      }
      // NEXT is optional. When present, it must name the loop variable, ignoring case, and must
      // not be an array.
      if (this.NextVariable == null)
        return;
      if (this.NextVariable.Variable.IsArray)
        context.AddError("Arrays is not allowed in this context", this.NextVariable.Span);
      else if (!this.NextVariable.Variable.Name.Equals(this.Variable.Variable.Name, StringComparison.CurrentCultureIgnoreCase))
        context.AddError("For and next should use the same variable", this.NextVariable.Span);
    }

    public override void CreateTokens(CompilerContext context)
    {
      if (this.IsNewFor)
        this.CreateNewForTokens(context);
      else
        this.CreateOldForTokens(context);
    }

    /// <summary>
    /// Entry code runs once: initial value into the variable, end value into EndVariable, then step
    /// (default 1) into StepVariable. After that comes the condition label that every pass jumps
    /// back to.
    /// </summary>
    private void CreateOldForTokens(CompilerContext context)
    {
      this.InitialValue.CreateTokens(context);
      this.Variable.CreateTokens(context, CompilerVariableUsage.SetValue);
      this.CreateEndTokens(context, CompilerVariableUsage.SetValue);
      this.CreateStepTokens(context, CompilerVariableUsage.SetValue);
      // The labels are created before the body is emitted, so nested EXIT and CONTINUE units find
      // them set.
      this.ConditionLabel = context.CreateLabel(this);
      this.ContinueLabel = context.CreateLabel(this);
      this.ExitLabel = context.CreateLabel(this);
      context.AddToken( new LabelToken(this.ConditionLabel));
      context.AddComment("For loop condition", new object[0]);
      // The exit test is built from two pairs, joined with AND and then OR: step compared to 0
      // with IFGTE and variable compared to end with IFGT, then step compared to 0 with IFLT and
      // variable compared to end with IFLT. For example, FOR i = 1 TO 3 exits when i reaches 4.
      // FOR i = 5 TO 1 STEP -1 exits when i reaches 0, so the end value itself is included.
      this.CreateStepTokens(context, CompilerVariableUsage.GetValue);
      context.AddToken(DeviceCommand.CONST0);
      context.AddToken(DeviceCommand.IFGTE);
      this.Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
      this.CreateEndTokens(context, CompilerVariableUsage.GetValue);
      context.AddToken(DeviceCommand.IFGT);
      context.AddToken(DeviceCommand.AND);
      this.CreateStepTokens(context, CompilerVariableUsage.GetValue);
      context.AddToken(DeviceCommand.CONST0);
      context.AddToken(DeviceCommand.IFLT);
      this.Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
      this.CreateEndTokens(context, CompilerVariableUsage.GetValue);
      context.AddToken(DeviceCommand.IFLT);
      context.AddToken(DeviceCommand.AND);
      context.AddToken(DeviceCommand.OR);
      context.AddToken( new GotoToken(this.Span, this.ExitLabel, DeviceCommand.JUMPIFTRUE));
      this.Statements.CreateTokens(context);
      // The continue label sits before the increment, so CONTINUE still advances the variable
      // before the next test.
      context.AddToken( new LabelToken(this.ContinueLabel));
      // Computes variable = variable + step using the stored step. Changes to the step
      // expression's inputs inside the body do not affect the loop.
      this.Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
      this.CreateStepTokens(context, CompilerVariableUsage.GetValue);
      context.AddToken(DeviceCommand.PLUS);
      this.Variable.CreateTokens(context, CompilerVariableUsage.SetValue);
      context.AddToken( new GotoToken(this.Span, this.ConditionLabel));
      context.AddToken( new LabelToken(this.ExitLabel));
    }

    /// <summary>
    /// In store mode, the end expression is evaluated first, then the hidden variable's address is
    /// pushed, then ISTORE. In load mode, only the address and ILOAD are emitted.
    /// </summary>
    private void CreateEndTokens(CompilerContext context, CompilerVariableUsage usage)
    {
      if (usage == CompilerVariableUsage.GetValue)
        context.AddComment("Retrieve for end value.", new object[0]);
      else
        context.AddComment("Store end expression in end variable.", new object[0]);
      if (usage == CompilerVariableUsage.SetValue)
        this.EndValue.CreateTokens(context);
      context.AddToken( new ConstToken(context.GetVariableAddress(this.EndVariable)));
      context.AddToken(usage == CompilerVariableUsage.GetValue ? DeviceCommand.ILOAD : DeviceCommand.ISTORE);
    }

    /// <summary>
    /// Works like CreateEndTokens. When no STEP is given, constant 1 is stored as the step.
    /// </summary>
    private void CreateStepTokens(CompilerContext context, CompilerVariableUsage usage)
    {
      if (usage == CompilerVariableUsage.GetValue)
        context.AddComment("Retrieve for step value.", new object[0]);
      else
        context.AddComment("Store step expression in step variable.", new object[0]);
      if (usage == CompilerVariableUsage.SetValue)
      {
        if (this.Step != null)
          this.Step.CreateTokens(context);
        else
          context.AddToken( new ConstToken(1));
      }
      context.AddToken( new ConstToken(context.GetVariableAddress(this.StepVariable)));
      context.AddToken(usage == CompilerVariableUsage.GetValue ? DeviceCommand.ILOAD : DeviceCommand.ISTORE);
    }

    /// <summary>
    /// Here the end expression is a condition tested before each pass, and JUMPIFFALSE leaves the
    /// loop once it is false. The step is emitted as a statement after the continue label. Without
    /// a step, the variable is loaded, incremented with INC and stored back, so i becomes i + 1.
    /// </summary>
    private void CreateNewForTokens(CompilerContext context)
    {
      this.InitialValue.CreateTokens(context);
      this.Variable.CreateTokens(context, CompilerVariableUsage.SetValue);
      this.ConditionLabel = context.CreateLabel(this);
      this.ContinueLabel = context.CreateLabel(this);
      this.ExitLabel = context.CreateLabel(this);
      context.AddToken( new LabelToken(this.ConditionLabel));
      context.AddComment("For loop condition", new object[0]);
      this.EndValue.CreateTokens(context);
      context.AddToken( new GotoToken(this.Span, this.ExitLabel, DeviceCommand.JUMPIFFALSE));
      this.Statements.CreateTokens(context);
      context.AddToken( new LabelToken(this.ContinueLabel));
      if (this.Step != null)
        this.Step.CreateTokens(context);
      else
      {
        this.Variable.CreateTokens(context, CompilerVariableUsage.GetValue);
        context.AddToken(DeviceCommand.INC);
        this.Variable.CreateTokens(context, CompilerVariableUsage.SetValue);
      }
      context.AddToken( new GotoToken(this.Span, this.ConditionLabel));
      context.AddToken( new LabelToken(this.ExitLabel));
    }
  }
}
