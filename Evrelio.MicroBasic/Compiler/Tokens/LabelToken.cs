/*
 * Marks a named jump target; its Command is None, so it adds no bytes and no listing line, only a
 * position in the token stream.
 */
namespace Evrelio.MicroBasic.Compiler.Tokens
{
    public class LabelToken : DeviceToken
    {
        private string _labelName;

        public string LabelName
        {
            get { return _labelName; }
            set { _labelName = value; }
        }

        public LabelToken(string labelName)
        {
            _labelName = labelName;
        }
    }
}
