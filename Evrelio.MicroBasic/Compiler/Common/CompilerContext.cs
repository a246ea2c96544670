/*
 * Holds the shared state of one compilation: the ordered list of device tokens, the variable
 * address tables, labels, pre-processor directives, and the error and warning lists. Compiler
 * units first register names through DeclareVariable, DeclareUseVariable, AddLabel and
 * AddDirective. These report problems into Errors and Warnings instead of throwing. The units then
 * emit tokens with AddToken, AddText and AddComment. GenerateCode runs once all tokens are in
 * place: it binds labels, lays out token offsets, patches goto targets, and writes both the
 * textual code and a decimal byte listing into DeviceCode.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Evrelio.MicroBasic.Compiler.Tokens;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.CompilerUnits;

namespace Evrelio.MicroBasic.Compiler.Common
{
    public class CompilerContext
    {
        /// <summary>
        /// When true, DeclareUseVariable rejects any scalar that was not declared first instead of
        /// creating it implicitly.
        /// </summary>
        private bool _isStrictDeclaration;
        private ParseTree _parseTree;
        private StringBuilder _deviceCode;
        private List<CompilerError> _errors;
        private List<CompilerError> _warninigs;
        private List<DeviceToken> _tokens;

        public bool IsStrictDeclaration
        {
            get { return _isStrictDeclaration; }
            set { _isStrictDeclaration = value; }
        }
               
        public ParseTree ParseTree
        {
            get { return _parseTree; }
            set { _parseTree = value; }
        }
        
        public StringBuilder DeviceCode
        {
            // The builder is created on first read, so this getter always returns a builder; a
            // null assigned through the setter is replaced on the next read.
            get 
            { 
                if(_deviceCode == null)
                    _deviceCode = new StringBuilder();
                return _deviceCode; 
            }
            set { _deviceCode = value; }
        }

        /// <summary>
        /// Lazily created the same way as DeviceCode, and so are Warnings and Tokens.
        /// </summary>
        public List<CompilerError> Errors
        {
            get 
            {
                if (_errors == null)
                    _errors = new List<CompilerError>();
                return _errors; 
            }
            set { _errors = value; }
        }

        public List<CompilerError> Warnings
        {
            get 
            {
                if (_warninigs == null)
                    _warninigs= new List<CompilerError>();
                return _warninigs; 
            }
            set { _warninigs = value; }
        }

        /// <summary>
        /// The order of this list is the program order, because both the offsets and the binary
        /// output are produced by walking it front to back.
        /// </summary>
        public List<DeviceToken> Tokens
        {
            get 
            {
                if (_tokens == null)
                    _tokens = new List<DeviceToken>();
                return _tokens; 
            }
            set { _tokens = value; }
        }

        /// <summary>
        /// Every variable placed by AddVarToIndex is kept here, keyed without regard to case.
        /// </summary>
        public Dictionary<string, CompilerVariable> VariableList { get; private set; }
        public Dictionary<string, DirectiveCompilerUnit> Directives { get; private set; }
        /// <summary>
        /// HashDefineStack holds the directives that VariableCompilerUnit is currently expanding.
        /// RecursiveDefines records the names already reported as recursive, so each one is
        /// reported only once.
        /// </summary>
        public HashSet<string> HashDefineStack { get; private set; }
        public HashSet<string> RecursiveDefines { get; private set; }

        /// <summary>
        /// varDeclareSet holds explicitly declared variables and generated temporaries. varUseSet
        /// holds variables created implicitly on first use; DeclareVariable checks it to report use
        /// before declaration.
        /// </summary>
        private CompilerVariableSet varDeclareSet = new CompilerVariableSet();
        private CompilerVariableSet varUseSet = new CompilerVariableSet();
        private int iVarLastIndex = 0; //Last index that using for new var, because arrays are having length greater than 1
        private int bVarLastIndex = 0; //Last index that using for new var
        /// <summary>
        /// Integer and boolean variables live in separate address spaces, each with its own running
        /// counter and name-to-address map; lookups ignore case.
        /// </summary>
        private Dictionary<string, int> iVarIndexes = new Dictionary<string, int>(StringComparer.CurrentCultureIgnoreCase); //Each variable index
        private Dictionary<string, int> bVarIndexes = new Dictionary<string, int>(StringComparer.CurrentCultureIgnoreCase); //Each variable index
        /// <summary>
        /// Counter used only to build the names of temporaries in CreateVariable.
        /// </summary>
        private int iVarLastCreatedIndex = 0;

        private int lastLabelIndex = 0;
        /// <summary>
        /// AddLabel maps a label name to null; AssignLabelTokens fills in the matching LabelToken
        /// during GenerateCode.
        /// </summary>
        private Dictionary<string, LabelToken> labels = new Dictionary<string, LabelToken>(StringComparer.CurrentCultureIgnoreCase);

        public CompilerContext()
        {
            VariableList = new Dictionary<string, CompilerVariable>(StringComparer.CurrentCultureIgnoreCase);
            Directives = new Dictionary<string, DirectiveCompilerUnit>(StringComparer.CurrentCultureIgnoreCase);
            HashDefineStack = new HashSet<string>(StringComparer.CurrentCultureIgnoreCase);
            RecursiveDefines = new HashSet<string>(StringComparer.CurrentCultureIgnoreCase);
        }

        //Adds a text compiled code to output device code (usefull to add a label to start of line)
        public void AddText(string text, params object[] args)
        {
            // The text always passes through String.Format, even with no args, so literal braces
            // must be doubled.
            AddToken(new NullToken(String.Format(text, args)));
        }

        public void AddComment(string text, params object[] args)
        {
            // For example, AddComment("Named constant: {0}", "X") emits the text line "
            // @Named constant: X".
            AddText("      @" + text, args);
        }

        /// <summary>
        /// Binds each registered label name to the first LabelToken carrying it in the stream; a
        /// later token with the same name does not replace an entry that is already set.
        /// </summary>
        private void AssignLabelTokens()
        {
            foreach (DeviceToken token in Tokens)
            {
                LabelToken lbl = token as LabelToken;
                if (lbl == null)
                    continue;                
                else if (labels[lbl.LabelName] == null)
                    labels[lbl.LabelName] = lbl;
            }
        }

        //Calculates all tokens address
        private void UpdateTokensAddress()
        {
            // Offsets are running sums of token lengths: tokens of lengths 1, 3 and 2 get offsets
            // 0, 1 and 4.
            int offset = 0;
            foreach (DeviceToken token in Tokens)
            {
                token.SetOffset(this, offset);
                offset += token.GetLength(this);
            }
        }

        //Sets the target address of all goto tokens
        private void UpdateGotoAddress()
        {
            foreach (DeviceToken token in Tokens)
            {
                GotoToken gotoToken = token as GotoToken;

                if (gotoToken == null)
                    continue;

                // A label counts as missing both when it was never registered and when it was
                // registered but no LabelToken for it was emitted.
                if (!labels.ContainsKey(gotoToken.LabelName) || labels[gotoToken.LabelName] == null)
                {
                    AddError(String.Format("No such a label with the name '{0}'", gotoToken.LabelName), gotoToken.LabelSpan);
                }
                else
                    gotoToken.LabelAddress = labels[gotoToken.LabelName].Offset;
            }
        }

        //Gets all generated tokens to use them in output
        public byte[] GetBinaryCode()
        {
            List<byte> codes = new List<byte>();
            foreach (DeviceToken token in Tokens)
            {
                codes.AddRange(token.ToByteArray(this));
            }
            return codes.ToArray();
        }
        
        /// <summary>
        /// The steps must run in this order. Label tokens are bound first, UpdateTokensAddress then
        /// gives them offsets, and goto targets are read from those offsets before any token writes
        /// its code or bytes. DeviceCode is replaced here, so each call rebuilds the output from
        /// the current token list.
        /// </summary>
        public void GenerateCode()
        {
            //Clear output
            DeviceCode = new StringBuilder();

            //Update label tokens
            AssignLabelTokens();

            //Update tokens address
            UpdateTokensAddress();

            //Update goto addresses
            UpdateGotoAddress();

            //Generate code of each token
            foreach (DeviceToken token in Tokens)
            {
                token.AppendCode(this);
            }

            //Generate binary code
            int numberPerLine = 15;
            int count = 0;
            var bytes = GetBinaryCode();

            DeviceCode.AppendLine();
            DeviceCode.AppendLine("'------------------------------------------------------------------------");
            DeviceCode.Append("{");
            foreach (var b in bytes)
            {
                if (count % numberPerLine == 0)
                    DeviceCode.AppendLine();
                DeviceCode.Append(((int)b).ToString().PadLeft(3) + ", ");
                count++;
            }
            DeviceCode.AppendLine();
            DeviceCode.AppendLine("}");
            DeviceCode.AppendLine("'------------------------------------------------------------------------");
            DeviceCode.AppendLine(String.Format("@ Total Program Length is {0} byte(s).", bytes.LongLength));
            DeviceCode.AppendLine("'------------------------------------------------------------------------");
        }

        public void AddToken(DeviceCommand command)
        {
            AddToken(new DeviceToken(command));
        }

        public void AddToken(DeviceToken token)
        {
            this.Tokens.Add(token);
        }

        public bool AddDirective(DirectiveCompilerUnit directive)
        {
            // Checks run in order and stop at the first error. A name that matches a named
            // constant only draws a warning and is still added; after that, VariableCompilerUnit
            // gives the directive precedence over the constant.
            if (CompilerHelper.IsReservedWord(directive.Identifier))
            {
                AddError(String.Format("'{0}' is a reserved word and cannot be used as a pre-processor directive.", directive.Identifier), directive.IdentifierSpan);
                return false;
            }

            if (Directives.ContainsKey(directive.Identifier))
            {
                AddError(String.Format("'{0}' is already declared as pre-processor directive.", directive.Identifier), directive.IdentifierSpan);
                return false;
            }

            if (CompilerHelper.IsNamedConstant(directive.Identifier))
            {
                AddWarning(String.Format("Redifinition of a named constant '{0}'.", directive.Identifier), directive.IdentifierSpan);
            }
            Directives.Add(directive.Identifier, directive);
            return true;
        }

        #region Var Helper
                        
        /// <summary>
        /// The integer map is checked first. A name found in neither map makes the dictionary
        /// indexer throw KeyNotFoundException, which VariableCompilerUnit.CreateTokens catches and
        /// reports.
        /// </summary>
        public int GetVariableAddress(string name)
        {
            if (iVarIndexes.ContainsKey(name))
                return iVarIndexes[name];
            return bVarIndexes[name];
        }

        /// <summary>
        /// Any name not in the boolean map, including an unknown one, is reported as Integer.
        /// </summary>
        public CompilerVariableType GetVariableType(string name)
        {
            if (bVarIndexes.ContainsKey(name))
                return CompilerVariableType.Boolean;
            return CompilerVariableType.Integer;
        }

        /// <summary>
        /// Places a variable at the next free cell of its type's address space and advances that
        /// counter by its Length. If an integer of Length 1 sits at 0, a following integer array of
        /// Length 5 gets address 1 and the next integer gets 6. A name already indexed for its type
        /// is skipped without an error.
        /// </summary>
        public void AddVarToIndex(CompilerVariable var)
        {
            if (var.Type == CompilerVariableType.Integer && !iVarIndexes.ContainsKey(var.Name) )
            {
                var.Address = this.iVarLastIndex;

                VariableList.Add(var.Name, var);
                iVarIndexes.Add(var.Name, iVarLastIndex);

                //for arrays we need to save the next "n" cells
                this.iVarLastIndex += var.Length;
            }
            else if (var.Type == CompilerVariableType.Boolean && !bVarIndexes.ContainsKey(var.Name))
            {
                var.Address = this.bVarLastIndex;

                VariableList.Add(var.Name, var);
                bVarIndexes.Add(var.Name, bVarLastIndex);

                //for arrays we need to save the next "n" cells
                this.bVarLastIndex += var.Length;
            }
        }

        /// <summary>
        /// Checks run in order, and the first failing check returns false without registering the
        /// variable. An array shorter than 2 is reported but is still registered, and the method
        /// returns true.
        /// </summary>
        public bool DeclareVariable(DeclareCompilerUnit creator, CompilerVariable var)
        {
            if (CompilerHelper.IsReservedWord(var.Name))
            {
                AddError(String.Format("'{0}' is a reserved word and cannot be used as variable name", var.Name), creator.NameSpan);
                return false;
            }

            if (Directives.ContainsKey(var.Name))
            {
                AddError(String.Format("'{0}' is already declared as pre-processor directive.", var.Name), creator.NameSpan);
                return false;
            }

            if (varDeclareSet.Contains(var.Name))
            {
                AddError(String.Format("A variable named '{0}' already defined in the script", var.Name), creator.NameSpan);
                return false;
            }

            // Names created implicitly by DeclareUseVariable sit in varUseSet, so a declaration
            // that follows such a use is rejected.
            if (varUseSet.Contains(var.Name))
            {
                AddError(String.Format("A variable named '{0}' used before declaration", var.Name), creator.NameSpan);
                return false;
            }

            if (var.IsArray && var.Length < 2)
                AddError(String.Format("Array variables length should be greater than 1"), creator.LengthSpan);

            AddVarToIndex(var);
            varDeclareSet.Add(var);
            return true;
        }

        /// <summary>
        /// Validates a reference to a variable. Directives may only be read. A declared variable
        /// must be used with the same array or scalar shape, and its type is copied onto the
        /// referencing variable. An undeclared name is an error in strict mode or for arrays;
        /// otherwise it is created on the spot with its own type and recorded in varUseSet.
        /// </summary>
        public bool DeclareUseVariable(VariableCompilerUnit creator, CompilerVariable var, CompilerVariableUsage usage)
        {
            if (CompilerHelper.IsReservedWord(var.Name))
            {
                AddError(String.Format("'{0}' is a reserved word and cannot be used as variable name", var.Name), creator.Span);
                return false;
            }

            if (Directives.ContainsKey(var.Name))
            {
                if (usage == CompilerVariableUsage.Declaration || var.IsArray)
                {
                    AddError(String.Format("'{0}' is already declared as pre-processor directive.", var.Name), creator.Span);
                    return false;
                }
                else if(usage == CompilerVariableUsage.SetValue)
                {
                    AddError(String.Format("Can't change value of pre-processor directive '{0}'.", var.Name), creator.Span);
                    return false;
                }
                // Reading a directive needs no variable slot, so nothing is indexed.
                return true;
            }

            var varDec = varDeclareSet.GetVariable(var.Name);
            if (varDec == null)
            {
                if (IsStrictDeclaration || var.IsArray)
                {
                    if (var.IsArray)
                        AddError(String.Format("Use of undeclared identifier '{0}', arrays should be declared before use", var.Name), creator.Span);
                    else
                        AddError(String.Format("Use of undeclared identifier '{0}'", var.Name), creator.Span);
                    return false;
                }
            }
            else
            {
                if (var.IsArray)
                {
                    if (!varDec.IsArray)
                    {
                        AddError(String.Format("Attempt to use normal variable '{0}' like an array variable", var.Name), creator.Span);
                        return false;
                    }
                    var.Type = varDec.Type;
                }
                else
                {
                    if (varDec.IsArray)
                    {
                        AddError(String.Format("Attempt to use array variable '{0}' like a normal variable", var.Name), creator.Span);
                        return false;
                    }
                    var.Type = varDec.Type;
                }
                // Declared variables are already indexed, so nothing is added here.
                return true;
            }

            AddVarToIndex(var);
            varUseSet.Add(var);
            return true;
        }

        /// <summary>
        /// Allocates integer temporaries named Variable#1, Variable#2 and so on, because the
        /// counter is incremented before the name is built. Each one goes into varDeclareSet, so a
        /// later declaration of the same name is rejected.
        /// </summary>
        public string CreateVariable()
        {
            iVarLastCreatedIndex++;
            var variable = new CompilerVariable("Variable#" + iVarLastCreatedIndex, CompilerVariableType.Integer);
            variable.IsArray = false;
            AddVarToIndex(variable);

            varDeclareSet.Add(variable);
            
            return variable.Name;
        }

        #endregion

        #region Label Helper

        /// <summary>
        /// Reserves a label name with a null entry; GenerateCode binds the LabelToken later.
        /// Returns false after reporting a reserved or duplicate name.
        /// </summary>
        public bool AddLabel(CompilerUnit creator, string name)
        {
            if (CompilerHelper.IsReservedWord(name))
            {
                AddError(String.Format("'{0}' is a reserved word and cannot be used as label names", name), creator.Span);
                return false;
            }

            if (this.labels.ContainsKey(name))
            {
                AddError(String.Format("The label '{0}' already occurs in the script", name), creator.Span);
                return false;
            }

            labels.Add(name, null);

            return true;
        }

        /// <summary>
        /// Generated names run Label#0, Label#1 and so on, because the counter is incremented after
        /// the name is built.
        /// </summary>
        public string CreateLabel(CompilerUnit creator)
        {
            string name = "Label#" + this.lastLabelIndex;
            AddLabel(creator, name);
            this.lastLabelIndex++;
            return name;
        }

        #endregion

        #region Error and Warning Helpers

        public void AddError(string message, SourceSpan span)
        {
            Errors.Add(new CompilerError(message, span, CompilerErrorLevel.Error));
        }

        public void AddWarning(string message, SourceSpan span)
        {
            Warnings.Add(new CompilerError(message, span, CompilerErrorLevel.Warning));
        }

        #endregion
       
    }
}
