/*
 * Compiles a call to a built-in subroutine into device tokens. Init reads the name and its span
 * from the first parse child and gathers argument units from the second child's children.
 * CreateTokens maps the lowercased name and the argument count to a DeviceCommand. It emits each
 * argument's tokens in order and then the command, or records an error at the name's span; for
 * setconfig and setcommand a missing middle argument is filled with a constant 0.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class SubCompilerUnit : CompilerUnit
    {
        #region Properties
        private string _functionName;
        /// <summary>
        /// Gets or sets the name of the function.
        /// </summary>
        /// <value>The name of the function.</value>
        public string FunctionName
        {
            get { return _functionName; }
            set { _functionName = value; }
        }

        /// <summary>
        /// Argument units in source order; CreateTokens may insert a default entry into it.
        /// </summary>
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

        private bool _isCalledAsSub;
        /// <summary>
        /// Gets or sets a value indicating whether this instance is called as sub.
        /// </summary>
        /// <value>
        /// 	<c>true</c> if this instance is called as sub; otherwise, <c>false</c>.
        /// </value>
        public bool IsCalledAsSub
        {
            get { return _isCalledAsSub; }
            set { _isCalledAsSub = value; }
        }

        /// <summary>
        /// Location of the subroutine name, used for the unknown-name or argument-count error.
        /// </summary>
        private SourceSpan _nameSpan;
        /// <summary>
        /// Gets or sets the name span.
        /// </summary>
        /// <value>
        /// The name span.
        /// </value>
        public SourceSpan NameSpan
        {
            get { return _nameSpan; }
            set { _nameSpan = value; }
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

            FunctionName = treeNode.ChildNodes[0].Token.ValueString;
            NameSpan = treeNode.ChildNodes[0].Span;
            _paramList = new List<CompilerUnit>();
            // Only children carrying a CompilerUnit AST node are kept, so they alone count as
            // arguments.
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
            // Remains None for an unknown name or for an argument count no case accepts, for
            // example wait with two arguments.
            DeviceCommand command = DeviceCommand.None;
            // Name matching ignores case.
            switch (FunctionName.ToLower())
            {
                case "wait":
                    if (ParamList.Count == 1) command = DeviceCommand.WAITTIME;
                    break;
                case "setconfig":
                    if (ParamList.Count == 3) command = DeviceCommand.SETCONF;
                    else if (ParamList.Count == 2)
                    {
                        // Two arguments are accepted by inserting a constant 0 at index 1, between
                        // them, so setconfig(a, b) is emitted as setconfig(a, 0, b). ParamList is
                        // changed in place and then holds three entries.
                        command = DeviceCommand.SETCONF;
                        NumberCompilerUnit unit = new NumberCompilerUnit();
                        unit.Value = 0;
                        ParamList.Insert(1, unit);
                    }
                    break;
                case "setcommand":
                    if (ParamList.Count == 3) command = DeviceCommand.SETCMD;
                    else if (ParamList.Count == 2)
                    {
                        // Same rule as setconfig: the default 0 becomes the second of three
                        // arguments.
                        command = DeviceCommand.SETCMD;
                        NumberCompilerUnit unit = new NumberCompilerUnit();
                        unit.Value = 0;
                        ParamList.Insert(1, unit);
                    }
                    break;
                case "settimercount":
                    if (ParamList.Count == 2) command = DeviceCommand.SETTIMCNT;
                    break;
                case "settimerstate":
                    if (ParamList.Count == 2) command = DeviceCommand.SETTIMSTOP;
                    break;
                case "setcancommand":
                    // The CAN subroutines need exact counts: four here and for setcanconfig, three
                    // for the two fetch subroutines and five for scancanvalue.
                    if (ParamList.Count == 4) command = DeviceCommand.SetCANCommand;
                    break;
                case "setcanconfig":
                    if (ParamList.Count == 4) command = DeviceCommand.SetCANConfig;
                    break;
                case "fetchcanconfig":
                    if (ParamList.Count == 3) command = DeviceCommand.FetchCANConfig;
                    break;
                case "fetchcanvalue":
                    if (ParamList.Count == 3) command = DeviceCommand.FetchCANValue;
                    break;
                case "scancanvalue":
                    if (ParamList.Count == 5) command = DeviceCommand.ScanCANValue;
                    break;
            }
            // On error neither the arguments nor a command are emitted.
            if (command == DeviceCommand.None)
            {
                context.AddError(string.Format("No sub routine named '{0}' that takes '{1}' arguments",
                    FunctionName, ParamList.Count), NameSpan);
            }
            else
            {
                // Each argument's tokens come first, in list order including any inserted default,
                // followed by the command token.
                foreach (CompilerUnit unit in ParamList)
                {
                    unit.CreateTokens(context);
                }
                context.AddToken(command);
            }
        }
        #endregion
    }
}
