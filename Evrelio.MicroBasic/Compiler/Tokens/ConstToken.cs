/*
 * Emits an integer constant as the smallest push command that fits its value, followed by its
 * operand bytes, least significant byte first. The constructor picks CONST0 (no operand bytes),
 * CONST8 (one byte), CONST16 (two) or CONST32 (four). With force16 the command is always CONST16,
 * so the encoded length stays the same when Value is changed later. GotoToken uses this for its
 * address placeholder.
 */
using Evrelio.MicroBasic.Compiler.Common;
using System.Collections.Generic;
using System.Linq;

namespace Evrelio.MicroBasic.Compiler.Tokens
{
    public class ConstToken : DeviceToken
    {
        private int _value;

        public int Value
        {
            get { return _value; }
            set { _value = value; }
        }

        public ConstToken(int value)
            : this(value, false)
        {
        }

        public ConstToken(int value, bool force16)
            : base(DeviceCommand.CONST32)
        {
            _value = value;

            if (force16 == true)
            {
                Command = DeviceCommand.CONST16;
                return;
            }

            // Negative values always take CONST32: -1 encodes as CONST32 FF FF FF FF, and 300
            // (0x12C) as CONST16 2C 01.
            if (value == 0)
                Command = DeviceCommand.CONST0;
            else if ((value >= 0) && (value <= 255))
                Command = DeviceCommand.CONST8;
            else if ((value >= 0) && (value <= 65535))
                Command = DeviceCommand.CONST16;
            else
                Command = DeviceCommand.CONST32;
        }

        public override byte[] ToByteArray(CompilerContext context)
        {
            List<byte> bytes = new List<byte>();
            bytes.AddRange(base.ToByteArray(context));

            // CONST0 adds nothing after the opcode. A forced CONST16 keeps only the low 16 bits:
            // 70000 (0x11170) is written as 70 11.
            switch (Command)
            {
                case DeviceCommand.CONST8:
                    bytes.Add((byte)((Value & 0x000000FF)));
                    break;

                case DeviceCommand.CONST16:
                    bytes.Add((byte)((Value & 0x000000FF)));
                    bytes.Add((byte)((Value & 0x0000FF00) >> 8));
                    break;

                case DeviceCommand.CONST32:
                    bytes.Add((byte)((Value & 0x000000FF)));
                    bytes.Add((byte)((Value & 0x0000FF00) >> 8));
                    bytes.Add((byte)((Value & 0x00FF0000) >> 16));
                    // The mask 0xFF000000 is a uint literal, so this expression is computed as
                    // long. A negative Value still yields its top byte, e.g. -1 gives FF.
                    bytes.Add((byte)((Value & 0xFF000000) >> 24));
                    break;
            }

            return bytes.ToArray();
        }

        public override void AppendCode(CompilerContext context)
        {
            // A CONST0 listing line shows only the mnemonic. The other commands show the name
            // padded to 7 characters followed by Value, and the command's hint is also formatted
            // with Value.
            if (Command == DeviceCommand.CONST0)
            {
                base.AppendCode(context);
            }
            else
            {
                AppendOffset(context.DeviceCode);
                DeviceCommandAttribute attribute = DeviceCommandAttribute.GetAttribute(Command);
                FormatCode(context.DeviceCode, ToByteArray(context),
                    attribute.Name.PadRight(7) + " {0}", attribute.Hint, Value);
            }
        }
    }
}
