/*
 * Compiles a print statement by emitting, for each argument in order, either literal string chunks
 * or the argument's tokens followed by a print command. String literals are split into pieces of
 * at most MaxStringLength characters, and each piece is printed with its own PrintStringToken.
 * Boolean arguments end with PRINTBOOL: a ToBoolCompilerUnit, or a variable whose type is Boolean.
 * Every other argument ends with PRINTVAL.
 */
using System;
using System.Collections.Generic;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class PrintCompilerUnit : CompilerUnit
    {
        /// <summary>
        /// Largest number of characters placed in one PrintStringToken.
        /// </summary>
        private const int MaxStringLength = 32;
        #region Properties

        private List<CompilerUnit> _paramList;

        /// <summary>
        /// Gets or sets the param list.
        /// </summary>
        /// <value>The param list.</value>
        public List<CompilerUnit> ParamList
        {
            get { return _paramList; }
            set { _paramList = value; }
        }
        #endregion

        #region Public methods

        /// <summary>
        /// Initializes the specified context.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <param name="treeNode">The tree node.</param>
        public override void Init(ParsingContext context, ParseTreeNode treeNode)
        {
            base.Init(context, treeNode);
            _paramList = new List<CompilerUnit>();
            foreach (ParseTreeNode node in treeNode.ChildNodes[1].ChildNodes)
            {
                if (node.AstNode is CompilerUnit) _paramList.Add(node.AstNode as CompilerUnit);
            }
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            // An empty list only records an error; the loop below then emits nothing.
            if (ParamList.Count == 0) context.AddError("Print statement should have at least one parameter.", Span);

            foreach (CompilerUnit unit in ParamList)
            {
                if (unit is StringCompilerUnit)
                {
                    StringCompilerUnit str = unit as StringCompilerUnit;
                    // Null or empty strings produce no tokens at all.
                    if (!string.IsNullOrEmpty(str.Value))
                    {
                        // Ceiling division gives the chunk count: a 70-character string yields (70
                        // + 31) / 32 = 3 chunks, starting at 0, 32 and 64.
                        for (int i = 0; i < (str.Value.Length + MaxStringLength - 1) / MaxStringLength; ++i)
                        {
                            if (i != 0)
                            {
                                // Every chunk after the first is preceded by a constant 1 and a
                                // WAITTIME command.
                                context.AddToken(new ConstToken(1));
                                context.AddToken(DeviceCommand.WAITTIME);
                            }
                            int start = i * MaxStringLength;
                            int length = MaxStringLength;
                            // Shortens the last chunk; in the 70-character case it starts at 64
                            // and takes 6 characters.
                            if (start + length > str.Value.Length) length = str.Value.Length - start;
                            context.AddToken(new PrintStringToken(str.Value.Substring(start, length)));
                        }
                    }
                }
                else if (unit is ToBoolCompilerUnit)
                {
                    unit.CreateTokens(context);
                    context.AddToken(DeviceCommand.PRINTBOOL);
                }
                else if (unit is VariableCompilerUnit && (unit as VariableCompilerUnit).Variable.Type == CompilerVariableType.Boolean)
                {
                    unit.CreateTokens(context);
                    context.AddToken(DeviceCommand.PRINTBOOL);
                }
                else
                {
                    unit.CreateTokens(context);
                    context.AddToken(DeviceCommand.PRINTVAL);
                }
            }
        }
        #endregion
    }
}
