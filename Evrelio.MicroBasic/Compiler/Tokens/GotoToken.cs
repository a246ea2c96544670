/*
 * Represents a jump whose target is known only by label name. It is a compound of a forced-CONST16
 * address constant, starting at 0, followed by the jump opcode. Its encoding is therefore always 4
 * bytes (the CONST16 opcode, two address bytes and the jump opcode), whatever address is later
 * stored through LabelAddress.
 */
using Irony.Parsing;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.CompilerUnits;

namespace Evrelio.MicroBasic.Compiler.Tokens
{
    public class GotoToken : CompoundToken
    {
        private string _labelName;
        private ConstToken _addressToken;
        private SourceSpan _labelSpan;

        public string LabelName
        {
            get { return _labelName; }
            set { _labelName = value; }
        }

        private ConstToken AddressToken
        {
            get { return _addressToken; }
            set { _addressToken = value; }
        }

        public int LabelAddress
        {
            get { return AddressToken.Value; }
            set { AddressToken.Value = value; }
        }

        public SourceSpan LabelSpan
        {
            get { return _labelSpan; }
            set { _labelSpan = value; }
        }

        public GotoToken(SourceSpan labelSpan, string labelName)
            : this(labelSpan, labelName, DeviceCommand.JUMP)
        {
        }

        public GotoToken(SourceSpan labelSpan, string labelName, DeviceCommand jumpCommand)
            : base(null)
        {
            _labelSpan = labelSpan;
            _labelName = labelName;
            _addressToken = new ConstToken(0, true);
            // Command records the kind of jump. The bytes come from SubTokens through
            // CompoundToken.ToByteArray, which does not read Command.
            Command = jumpCommand;
            // The address constant is added before the jump opcode, so the address comes first in
            // the byte stream.
            SubTokens.Add(AddressToken);
            SubTokens.Add(new DeviceToken(jumpCommand));
        }
    }
}
