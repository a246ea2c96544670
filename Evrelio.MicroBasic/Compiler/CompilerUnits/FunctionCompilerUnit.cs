/*
 * Compiles a call to a built-in function into device tokens. Init takes the function name and its
 * span from the first child of the parse node. It collects the arguments from the second child's
 * children, keeping only those whose AST node is a CompilerUnit. CreateTokens then picks a
 * DeviceCommand from the lowercased name and the argument count. It emits each argument's tokens
 * in order followed by the command, or reports an error at the name's span when nothing matches;
 * for getconfig and getvalue a missing second argument is filled with a constant 0 first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class FunctionCompilerUnit : CompilerUnit
    {
        #region Properties
        /// <summary>
        /// Name as written in the source; the matching in CreateTokens ignores case.
        /// </summary>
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
        /// Argument units in source order; Init rebuilds it from the parse tree, and CreateTokens
        /// may append a default entry to it.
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
        /// <c>true</c> if this instance is called as sub; otherwise, <c>false</c>.
        /// </value>
        public bool IsCalledAsSub
        {
            get { return _isCalledAsSub; }
            set { _isCalledAsSub = value; }
        }

        /// <summary>
        /// Source location of the function name, used to place the error when no command matches
        /// the call.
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
            // Child nodes without a CompilerUnit AST node are skipped, so only real argument units
            // count towards the argument-count checks in CreateTokens.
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
            // Stays None when the name is unknown or the argument count fits no case, which is
            // what triggers the error below; for example abs(x, y) leaves it None.
            DeviceCommand command = DeviceCommand.None;
            // Lowercasing makes names such as GetValue and GETVALUE resolve to the same case.
            switch( FunctionName.ToLower())
            {
                case "abs":
                    if (ParamList.Count == 1) command = DeviceCommand.ABS;
                    break;
                case "getconfig":
                    if (ParamList.Count == 2) command = DeviceCommand.GETCONF;
                    else if (ParamList.Count == 1)
                    {
                        // With one argument the call is still accepted: a constant 0 unit is
                        // appended as the second argument, so getconfig(5) is emitted as
                        // getconfig(5, 0). ParamList itself is changed, so it holds two entries
                        // afterwards.
                        command = DeviceCommand.GETCONF;
                        NumberCompilerUnit unit = new NumberCompilerUnit();
                        unit.Value = 0;
                        ParamList.Add(unit);
                    }
                    break;
                case "getvalue":
                    if (ParamList.Count == 2) command = DeviceCommand.GETVAL;
                    else if (ParamList.Count == 1)
                    {
                        // Same default as getconfig: a single argument gets a trailing constant 0.
                        command = DeviceCommand.GETVAL;
                        NumberCompilerUnit unit = new NumberCompilerUnit();
                        unit.Value = 0;
                        ParamList.Add(unit);
                    }
                    break;
                case "gettimercount":
                    if (ParamList.Count == 1) command = DeviceCommand.GETTIMCNT;
                    break;
                case "gettimerstate":
                    if (ParamList.Count == 1) command = DeviceCommand.GETTIMSTOP;
                    break;
                case "tobool":
                    if (ParamList.Count == 1) command = DeviceCommand.BOOL;
                    break;
                case "iscannodealive":
                    if (ParamList.Count == 1) command = DeviceCommand.IsCANNodeAlive;
                    break;
                case "iscanconfigready":
                    // These CAN functions take no arguments, so passing any argument makes the
                    // call an error.
                    if (ParamList.Count == 0) command = DeviceCommand.IsCANConfigReady;
                    break;
                case "readcanconfig":
                    if (ParamList.Count == 0) command = DeviceCommand.ReadCANConfig;
                    break;
                case "iscanvalueready":
                    if (ParamList.Count == 0) command = DeviceCommand.IsCANValueReady;
                    break;
                case "readcanvalue":
                    if (ParamList.Count == 0) command = DeviceCommand.ReadCANValue;
                    break;
				case "isscannedcanready":
					if (ParamList.Count == 1) command = DeviceCommand.IsScannedCANReady;
					break;
				case "readscannedcanvalue":
					if (ParamList.Count == 1) command = DeviceCommand.ReadScannedCANValue;
					break;
                case "sqrt":
                    if (ParamList.Count == 1) command = DeviceCommand.SQRT;
                    break;
                case "sin":
                    if (ParamList.Count == 1) command = DeviceCommand.SIN;
                    break;
                case "cos":
                    if (ParamList.Count == 1) command = DeviceCommand.COS;
                    break;
                case "atan":
                    if (ParamList.Count == 1) command = DeviceCommand.ATAN;
                    break;
            }
            // The error branch emits neither argument tokens nor a command.
            if (command == DeviceCommand.None)
            {
                context.AddError(string.Format("No function named '{0}' that takes '{1}' arguments",
                    FunctionName, ParamList.Count), NameSpan);
            }
            else
            {
                // Arguments are emitted in source order, each one completely, before the single
                // command token.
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
