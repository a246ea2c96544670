/*
 * Compiles a one-keyword statement into a single device command: terminate becomes ENDPROG and
 * return becomes RETURN. The keyword is matched without regard to case. Init picks the command
 * from the first child's token, and CreateTokens emits it.
 */
using System;
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.Tokens;

namespace Evrelio.MicroBasic.Compiler.CompilerUnits
{
    public class SingleCommandCompilerUnit : CompilerUnit
    {
        #region Properties

        private DeviceCommand _command;
        /// <summary>
        /// Gets or sets the command.
        /// </summary>
        /// <value>The command.</value>
        public DeviceCommand Command
        {
            get { return _command; }
            set { _command = value; }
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
            // Reset to None so that any other keyword leaves no command.
            Command = DeviceCommand.None;
            // Lowercasing lets Return or RETURN map the same way as return.
            switch (treeNode.ChildNodes[0].Token.ValueString.ToLower())
            {
                case "terminate":
                    Command = DeviceCommand.ENDPROG;
                    break;
                case "return":
                    Command = DeviceCommand.RETURN;
                    break;
            }
        }

        /// <summary>
        /// Creates the tokens.
        /// </summary>
        /// <param name="context">The context.</param>
        public override void CreateTokens(CompilerContext context)
        {
            // An unrecognised keyword emits nothing and reports no error.
            if (Command == DeviceCommand.None) return;
            context.AddToken(Command);
        }
        #endregion
    }
}
