using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Compiler.CompilerUnits;
using System.Collections.Generic;
using System.Linq;

namespace Evrelio.MicroBasic.Compiler.Tokens
{
    /// <summary>
    /// A token whose bytes are only those of its sub tokens, in list order. Its own Command is
    /// never written by ToByteArray or AppendCode here.
    /// </summary>
    public class CompoundToken : DeviceToken
    {
        private List<DeviceToken> _subTokens;

        /// <summary>
        /// Defines additional tokens required for the outter toekn.
        /// </summary>
        public List<DeviceToken> SubTokens
        {
            get
            {
                // The list is created on first read, so a null assigned through the setter reads
                // back as a fresh empty list.
                if (_subTokens == null)
                    _subTokens = new List<DeviceToken>();
                return _subTokens;
            }
            set { _subTokens = value; }
        }

        public CompoundToken(CompilerUnit creator)
            : base(creator)
        {
        }

        /// <summary>
        /// Updates the sub tokens.
        /// </summary>
        public virtual void UpdateSubTokens(CompilerContext context)
        {
        }

        /// <summary>
        /// Sets the offset on this token and its sub tokens.
        /// </summary>
        public override void SetOffset(CompilerContext context, int offset)
        {
            // The compound token takes the offset of its first sub token, and each later sub token
            // starts where the previous one ends. Example: sub tokens of 3 and 1 bytes placed at
            // 10 get offsets 10 and 13.
            base.SetOffset(context, offset);
            foreach (DeviceToken dt in SubTokens)
            {
                dt.SetOffset(context, offset);
                // This must run after dt.SetOffset, or the next sub token would get a wrong
                // offset.
                offset += dt.GetLength(context);
            }
        }

        /// <summary>
        /// Converts this token to an array of bytes.
        /// </summary>
        public override byte[] ToByteArray(CompilerContext context)
        {
            List<byte> result = new List<byte>();
            foreach (DeviceToken dt in SubTokens)
            {
                result.AddRange(dt.ToByteArray(context));
            }
            return result.ToArray();
        }

        /// <summary>
        /// Appends the code from this token to the compiled code.
        /// </summary>
        public override void AppendCode(CompilerContext context)
        {
            foreach (DeviceToken dt in SubTokens)
            {
                dt.AppendCode(context);
            }
        }
    }
}
