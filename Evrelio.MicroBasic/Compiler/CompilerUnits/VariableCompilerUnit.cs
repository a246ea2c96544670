/*
 * Compiles a reference to a named value: a plain variable, an array element, a named constant or a
 * pre-processor directive. Init reads the name and an optional index expression from the parse
 * tree. InitializeUnit validates the name against the CompilerContext, and a failure sets
 * DontCreateTokens so that CreateTokens emits nothing. CreateTokens expands directives inline,
 * pushes named constants as literals, or emits the variable address followed by a load or store
 * command. ComputeValue evaluates constants and directives at compile time, and both methods use
 * the context's HashDefineStack to catch a directive that refers to itself.
 */
using System;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class VariableCompilerUnit : CompilerUnit
    {
        //Attributes
        private CompilerVariable _variable;
        private CompilerUnit _indexUnit;

        //Properties
        public CompilerVariable Variable
        {
            get { return _variable; }
            set { _variable = value; }
        }
        public CompilerUnit IndexUnit
        {
            get { return _indexUnit; }
            set { _indexUnit = value; }
        }
                
        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
                        
            _variable = new CompilerVariable();
            
            // Child 0 is the name token. A second child, when present, is the index expression; it
            // marks the variable as an array, and the length is left at 0 because a use does not
            // state it.
            _variable.Name = treeNode.ChildNodes[0].Token.ValueString;

            if (treeNode.ChildNodes.Count>1)
            {
                _indexUnit = treeNode.ChildNodes[1].AstNode as CompilerUnit;
                _variable.IsArray = true;
                _variable.Length = 0; //unknown length
            }
        }

        public override void InitializeUnit(CompilerContext context)
        {
            InitializeUnit(context, CompilerVariableUsage.GetValue);
        }
        public void InitializeUnit(CompilerContext context, CompilerVariableUsage usage)
        {
            // Names starting with '_' skip DeclareUseVariable and may only be read as named
            // constants or directives; arrays and writes with such names are errors.
            if (!Variable.Name.StartsWith("_"))
                DontCreateTokens = !context.DeclareUseVariable(this, this.Variable, usage);
            else
            {
                if (usage == CompilerVariableUsage.GetValue)
                {
                    if (Variable.IsArray)
                    {
                        context.AddError(string.Format("Use of undeclared identifier '{0}', arrays should be declared before use", Variable.Name), this.Span);
                        this.DontCreateTokens = true;
                    }
                    else if (!CompilerHelper.IsNamedConstant(Variable.Name) && !context.Directives.ContainsKey(Variable.Name))
                    {
                        context.AddError(string.Format("'{0}' is not a valid named constant", Variable.Name), this.Span);
                        this.DontCreateTokens = true;
                    }
                }
                else
                {
                    context.AddError(string.Format("'{0}' is a named constant and could not be assigned a value", Variable.Name), this.Span);
                    this.DontCreateTokens = true;
                }
            }
            // The index expression is validated even when the variable itself failed.
            if (this.IndexUnit != null)
                this.IndexUnit.InitializeUnit(context);
        }

        public override void CreateTokens(CompilerContext context)
        {
            CreateTokens(context, CompilerVariableUsage.GetValue);
        }
        public void CreateTokens(CompilerContext context, CompilerVariableUsage usage)
        {
            if (DontCreateTokens)
                return;
            
            // A declaration emits no code.
            if (usage == CompilerVariableUsage.Declaration)
                return;

            if (context.Directives.ContainsKey(Variable.Name))
            {
                context.AddComment("Pre-processor directive: {0}", Variable.Name);

                var expr = context.Directives[Variable.Name].Expression;

                // A name found in HashDefineStack means the directive's expression refers back to
                // itself. RecursiveDefines limits the error to one report per name, and the
                // expansion stops instead of looping.
                if (context.HashDefineStack.Contains(this.Variable.Name))
                {
                    //Recursive constants not allowed
                    if(context.RecursiveDefines.Contains(this.Variable.Name))
                        return;

                    context.RecursiveDefines.Add(this.Variable.Name);

                    context.AddError(string.Format("Recursive #define occurred at '{0}'.",Variable.Name), context.Directives[Variable.Name].IdentifierSpan);
                }
                else
                {
                    // The name is pushed only while its expression creates tokens and is removed
                    // afterwards, so the same directive can still be used again elsewhere.
                    context.HashDefineStack.Add(this.Variable.Name);
                    expr.CreateTokens(context); 
                    context.HashDefineStack.Remove(this.Variable.Name);
                }
            }
            else if (CompilerHelper.IsNamedConstant(this.Variable.Name))
            {
                context.AddComment("Named constant: {0}", Variable.Name);
                context.AddToken(new ConstToken(CompilerHelper.GetConstantValue(Variable.Name)));
            }
            else
            {
                int address = 0;
                try
                {
                    address = context.GetVariableAddress(Variable.Name);
                }
                catch (Exception)
                {
                    context.AddError(String.Format("Invalid constant/variable name '{0}'.", Variable.Name), this.Span);
                    return;
                }

                DeviceCommand loadCommand = DeviceCommand.None;

                // Boolean and integer variables use different load and store commands; any usage
                // other than GetValue is treated as a store.
                if (context.GetVariableType(Variable.Name) == CompilerVariableType.Boolean)
                    loadCommand = usage == CompilerVariableUsage.GetValue ? DeviceCommand.BLOAD : DeviceCommand.BSTORE;
                else
                    loadCommand = usage == CompilerVariableUsage.GetValue ? DeviceCommand.ILOAD : DeviceCommand.ISTORE;

                if (!Variable.IsArray)
                {
                    context.AddComment("Push variable '{0}' address into stack.", Variable.Name);
                    context.AddToken(new ConstToken(address));
                }
                else
                {
                    //Compute address
                    context.AddComment("Compute address of variable '{0}'.", Variable.Name);
                    // The element address is the base address plus the index computed at run time.
                    // For an array at address 4 indexed by 2, the tokens push 4, push 2 and apply
                    // PLUS, and the command acts on cell 6.
                    context.AddToken(new ConstToken(address));
                    if (IndexUnit != null)
                        IndexUnit.CreateTokens(context);
                    context.AddToken(DeviceCommand.PLUS);
                }

                context.AddToken(loadCommand);
            }
        }

        /// <summary>
        /// A named constant is used only when no directive has the same name, so a directive
        /// overrides it, just as in CreateTokens. A recursive directive yields 1 so that evaluation
        /// can continue after the error is reported.
        /// </summary>
        public override int ComputeValue(CompilerContext context)
        {
            //Named constants
            if (CompilerHelper.IsNamedConstant(this.Variable.Name) && !context.Directives.ContainsKey(Variable.Name))
            {
                context.AddComment("Named constant: {0}", Variable.Name);
                return CompilerHelper.GetConstantValue(Variable.Name);
            }
            else if (context.Directives.ContainsKey(Variable.Name))
            {
                if (context.HashDefineStack.Contains(Variable.Name))
                {
                    //Recursive constants not allowed
                    if(context.RecursiveDefines.Contains(Variable.Name))
                        return 1;

                    context.RecursiveDefines.Add(Variable.Name);
                    context.AddError(string.Format("Recursive #define occurred at '{0}'.",Variable.Name), context.Directives[Variable.Name].IdentifierSpan);
                    return 1;
                }
                else
                {
                    context.HashDefineStack.Add(Variable.Name);
                    var expr = context.Directives[Variable.Name].Expression;
                    int result = expr.ComputeValue(context);
                    context.HashDefineStack.Remove(Variable.Name);
                    return result;
                }
            }
            else
                return base.ComputeValue(context);
        }
    }
}
