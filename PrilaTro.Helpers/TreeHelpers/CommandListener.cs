namespace PrilaTro.TreeHelpers
{
    using System.Collections.Generic;

    /// <summary>
    /// Routes a device reply such as "ALIM=750:600" to the handlers registered under its prefix "ALIM=".
    /// </summary>
    public abstract class CommandListener
    {
        private readonly Dictionary<string, HandlerCollection> _handlers = new Dictionary<string, HandlerCollection>();

        public void Add(string key, object handler)
        {
            HandlerCollection handlers;
            if (!_handlers.TryGetValue(key, out handlers))
                _handlers[key] = handlers = new HandlerCollection();
            handlers.Add(handler);
        }

        public abstract bool OnBulkHandle(string parsedCommand, string arguments, HandlerCollection handlers, bool setChanged = false);

        /// <summary>
        /// Returns false for a reply with no '=' or with a prefix nothing is registered under.
        /// </summary>
        public bool ProcessCommand(string data, bool setChanged)
        {
            int index = data == null ? -1 : data.IndexOf('=');
            if (index < 0)
                return false;

            string command = data.Substring(0, index).Trim().ToUpper();
            HandlerCollection handlers;
            if (!_handlers.TryGetValue(command + "=", out handlers))
                return false;

            return OnBulkHandle(command, data.Substring(index + 1).Trim(), handlers, setChanged);
        }
    }

    /// <summary>
    /// The handlers registered under one reply prefix.
    /// </summary>
    public class HandlerCollection : List<object>
    {
    }
}
