using Evrelio.MicroBasic.Compiler.Common;

namespace Evrelio.MicroBasic.Compiler.Tokens
{
    /// <summary>
    /// Encodes to no bytes and has length zero, and writes only its Code text to the listing, and
    /// only when that text is non-empty. The Command getter always returns None and the setter
    /// discards values, so assigning a command never makes this token emit an opcode.
    /// </summary>
    public class NullToken : DeviceToken
    {
        private string _code;

        public override DeviceCommand Command
        {
            get
            {
                return DeviceCommand.None;
            }
            set
            {
            }
        }

        public string Code
        {
            get { return _code; }
            set { _code = value; }
        }

        public NullToken(string code)
            : base(DeviceCommand.None)
        {
            _code = code;
        }

        public override byte[] ToByteArray(CompilerContext context)
        {
            return new byte[0];
        }

        public override int GetLength(CompilerContext contxt)
        {
            return 0;
        }

        public override void AppendCode(CompilerContext context)
        {
            if (!string.IsNullOrEmpty(Code))
                context.DeviceCode.AppendLine(Code);
        }
    }
}
