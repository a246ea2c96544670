using System;
using System.Linq;

namespace RenriRel.DeviceEmulator
{
    /// <summary>
    /// This class defines the event args delivered with any connection type events fired 
    /// from the Emulator
    /// </summary>
    public class ConnectionEventArgs : EventArgs
    {

        /// <summary>
        /// Both fields are set only by the constructor, so an instance never changes after
        /// creation.
        /// </summary>
        private string _portName;
        private Exception _error;


        /// <summary>
        /// Gets the name of the port
        /// </summary>
        public string PortName
        {
            get { return _portName; }
        }


        /// <summary>
        /// Gets the error, if any
        /// </summary>
        public Exception Error
        {
            get { return _error; }
        }


        /// <summary>
        /// Initializes a new instance of the <see cref="ConnectionEventArgs"/> class
        /// </summary>
        /// <param name="portName"></param>
        /// <param name="error"></param>
        public ConnectionEventArgs(string portName, Exception error)
        {
            // The emulator always passes null here, so Error is null on its Connected and
            // Disconnected events.
            this._portName = portName;
            this._error = error;
        }
    }

    /// <summary>
    /// This carries the raw text for DataReceived, or one command for CommandReceived with its
    /// carriage return removed.
    /// </summary>
    public class DataReceivedEventArgs : EventArgs
    {
        private string _data;

        public string Data
        {
            get { return _data; }
        }

        public DataReceivedEventArgs(string data)
        {
            _data = data;
        }
    }
}
