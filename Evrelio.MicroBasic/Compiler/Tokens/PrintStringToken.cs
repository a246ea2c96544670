/*
 * Encodes the PRINTSTRING opcode, then a one-byte length, then one byte per character. Each char
 * is cast to byte, which keeps its low 8 bits: "Hi" gives the opcode followed by 02 48 69, and 'é'
 * (U+00E9) gives E9.
 */
using Evrelio.MicroBasic.Compiler.Common;
using System.Collections.Generic;
using System.Linq;

namespace Evrelio.MicroBasic.Compiler.Tokens
{
    public class PrintStringToken : DeviceToken
    {
        private string _value;

        public string Value
        {
            get { return _value; }
            set { _value = value; }
        }

        public PrintStringToken(string value)
            : base(DeviceCommand.PRINTSTRING)
        {
            _value = value;
        }

        public override byte[] ToByteArray(CompilerContext context)
        {
            List<byte> bytes = new List<byte>();
            bytes.AddRange(base.ToByteArray(context));
            bytes.Add((byte)Value.Length);
            foreach (char c in Value)
            {
                bytes.Add((byte)c);
            }
            return bytes.ToArray();
        }
    }
}
