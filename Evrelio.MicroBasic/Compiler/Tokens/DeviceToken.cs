/*
 * Serves as the base unit of emitted code: one opcode byte taken from Command, or no bytes when
 * Command is None. ToByteArray produces the encoded bytes, and GetLength measures them. SetOffset
 * stores the position the token is given, and AppendCode writes a listing line with that offset,
 * the hex bytes and the command's name and hint. Subclasses override ToByteArray to add operand
 * bytes, and their length follows from it automatically.
 */
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.CompilerUnits;
using System.Linq;
using System.Text;

namespace Evrelio.MicroBasic.Compiler.Tokens
{
    /// <summary>
    /// Represents a unit of code, can be a opcode, or an argument.
    /// </summary>
    public class DeviceToken
    {
        private DeviceCommand _command;
        private CompilerUnit _creator;
        private int _offset;

        public virtual DeviceCommand Command
        {
            get { return _command; }
            set { _command = value; }
        }

        /// <summary>
        /// The offset of this device byte array in the current section.
        /// </summary>
        public int Offset
        {
            get { return _offset; }
            protected set { _offset = value; }
        }

        public CompilerUnit Creator
        {
            get { return _creator; }
            set { _creator = value; }
        }

        public DeviceToken()
            : this(DeviceCommand.None)
        {
        }

        public DeviceToken(CompilerUnit creator)
            : this(creator, DeviceCommand.None)
        {
        }

        public DeviceToken(DeviceCommand command)
            : this(null, command)
        {
        }

        public DeviceToken(CompilerUnit creator, DeviceCommand command)
        {
            _creator = creator;
            _command = command;
        }
        

        /// <summary>
        /// The name and the hint both come from the DeviceCommandAttribute attached to the command.
        /// </summary>
        public static void FormatCode(StringBuilder sb, byte[] code, DeviceCommand command)
        {
            DeviceCommandAttribute attribute = DeviceCommandAttribute.GetAttribute(command);
            FormatCode(sb, code, attribute.Name, attribute.Hint);
        }

        /// <summary>
        /// Each listing line has the formatted name padded to 20 characters, then the bytes as
        /// "|XX" padded to 20 (bytes 05 and FF give "|05|FF"), then an apostrophe and the comment.
        /// Both commandName and comment are format strings applied to args, so braces in them are
        /// format items.
        /// </summary>
        public static void FormatCode(StringBuilder sb, byte[] code, string commandName, string comment, params object[] args)
        {
            StringBuilder sb2 = new StringBuilder();
            foreach (byte b in code)
            {
                sb2.Append("|" + b.ToString("X2"));
            }

            sb.AppendLine(
                string.Format(commandName, args).PadRight(20) +
                sb2.ToString().PadRight(20) +
                string.Format("'" + comment, args));
        }

        public virtual void SetOffset(CompilerContext context, int offset)
        {
            Offset = offset;
        }

        public virtual void AppendOffset(StringBuilder sb)
        {
            // The offset is right-aligned in six characters, e.g. "  12: ".
            sb.Append(string.Format("{0}: ", Offset).PadLeft(6));
        }

        public virtual byte[] ToByteArray(CompilerContext context)
        {
            if (Command == DeviceCommand.None)
                return new byte[0];
            // The opcode byte is the enum value of Command cast to byte.
            return new byte[] { (byte)Command };
        }

        /// <summary>
        /// The length is recomputed by encoding the token, so it matches whatever ToByteArray
        /// produces in every subclass.
        /// </summary>
        public virtual int GetLength(CompilerContext contxt)
        {
            return this.ToByteArray(contxt).Length;
        }

        public virtual void AppendCode(CompilerContext context)
        {
            // Tokens with Command None produce no listing line; LabelToken, for example, uses the
            // parameterless constructor and therefore has None.
            if (Command == DeviceCommand.None)
                return;
            AppendOffset(context.DeviceCode);
            FormatCode(context.DeviceCode, ToByteArray(context), Command);
        }

    }
}
