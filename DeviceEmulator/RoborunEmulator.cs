using System;
using System.ComponentModel;
using System.IO.Ports;
using System.Threading;

namespace RenriRel.DeviceEmulator
{
    /// <summary>
    /// Emulates a device on a serial port, raising events for incoming data and commands.
    /// </summary>
    public class RoborunEmulator : Component
    {

        #region Data Members
        
        private object WriteLock = new System.Object();
        string command = "";
        private enum EmulatorEvent
        {
            Connected,
            ConnectionFailed,
            Disconnected,
            DeviceCheck,
            DataReceived,
            CommandReceived
        }

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;

        #endregion

        #region Constructors

        public RoborunEmulator()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Adding to the container makes the container dispose this emulator along with itself.
        /// </summary>
        public RoborunEmulator(IContainer container)
        {
            container.Add(this);
            InitializeComponent();
        }

        #endregion

        #region Events

        /// <summary>
        /// Fired when the emulator opens (connects) to a port
        /// </summary>
        public event EventHandler<ConnectionEventArgs> Connected;

        /// <summary>
        /// Fired when connecting to a port fails
        /// </summary>
        public event EventHandler<ConnectionEventArgs> ConnectionFailed;

        /// <summary>
        /// Fired when the emulator closes (disconnects) from a port
        /// </summary>
        public event EventHandler<ConnectionEventArgs> Disconnected;

        /// <summary>
        /// Fired when a discovery request is received
        /// </summary>
        public event EventHandler<EventArgs> DeviceCheck;

        /// <summary>
        /// Fired when data is received on the port
        /// </summary>
        public event EventHandler<DataReceivedEventArgs> DataReceived;

        /// <summary>
        /// Fired for each complete command received on the port
        /// </summary>
        public event EventHandler<DataReceivedEventArgs> CommandReceived;

        #endregion

        #region Properties

        /// <summary>
        /// Stores whether the emulator is connected to a port or not
        /// </summary>
        public bool IsConnected
        {
            // With no port, CurrentPort is null, and the caught exception makes this report false.
            get
            {
                try
                {
                    return CurrentPort.IsOpen;
                }
                catch
                {
                    return false;
                }
            }
        }

        #endregion

        #region Methods
        
        /// <summary>
        /// Opens the port with the default parameters
        /// </summary>
        /// <param name="portName"></param>
        /// <returns></returns>
        public SerialPort OpenPort(string portName)
        {
            SerialPort NewPort = new SerialPort(portName);
            NewPort.BaudRate = DeviceHelper.BaudRate;
            NewPort.DataBits = DeviceHelper.DataBits;
            NewPort.Parity = DeviceHelper.Parity;
            NewPort.StopBits = DeviceHelper.StopBits;
            NewPort.Handshake = DeviceHelper.Handshake;

            // Open throws if the port is missing or already in use; Connect turns that into
            // ConnectionFailed.
            NewPort.Open();
            NewPort.ReadTimeout = 500;
            NewPort.WriteTimeout = 500;

            return NewPort;
        }

        string PortName = "";
        SerialPort CurrentPort = null;

        /// <summary>
        /// Used to connect to a port
        /// </summary>
        /// <param name="portName"></param>
        public void Connect(string portName)
        {
            // On a reconnect the old port is closed first, so Disconnected is raised before
            // Connected.
            if (CurrentPort != null)
                this.Disconnect();

            PortName = portName;

            try
            {
                CurrentPort = this.OpenPort(PortName);
            }
            catch (Exception ex)
            {
                if (ConnectionFailed != null)
                    ConnectionFailed(this, new ConnectionEventArgs(this.PortName, ex));
                return;
            }

            if (Connected != null)
            {
                Connected(this, new ConnectionEventArgs(this.PortName, null));
            }

            command = "";
            SerialPort port = CurrentPort;
            new Thread(() => ReadPort(port)) { IsBackground = true }.Start();
        }

        /// <summary>
        /// Mono never raises SerialPort.DataReceived, so on every runtime this loop hands waiting
        /// bytes to the handler until the port is closed.
        /// </summary>
        void ReadPort(SerialPort port)
        {
            try
            {
                while (port.IsOpen)
                {
                    if (port.BytesToRead > 0)
                        CurrentPort_DataReceived(port, null);
                    else
                        Thread.Sleep(10);
                }
            }
            catch (Exception) when (!port.IsOpen)
            {
                // A read cut short by Disconnect ends the loop quietly.
            }
        }

        void CurrentPort_DataReceived(object sender, SerialDataReceivedEventArgs e)
        {
            // ReadExisting returns only what is buffered now, so a command can arrive split across
            // several calls. This handler runs on the reader thread, not the UI thread, and so do
            // all events raised from it.
            string Data = ((SerialPort)sender).ReadExisting();

            // The discovery request is stripped before the text is passed on, so it never reaches
            // DataReceived or the command buffer. This only happens when the whole request arrives
            // within one read.
            if (Data.Contains(DeviceHelper.DiscoveryRequest))
            {
                Data = Data.Replace(DeviceHelper.DiscoveryRequest, "");

                if (DeviceCheck != null)
                {
                    DeviceCheck(this, new EventArgs());
                }
            }

            if (!String.IsNullOrEmpty(Data))
            {
                if (DataReceived != null)
                {
                    DataReceived(this, new DataReceivedEventArgs(Data));
                }

                //Add this serying to the command buffer
                command += Data;

                // The buffer is split only while a CommandReceived handler is attached; until then
                // incoming text stays in the buffer. For example, "A\rB\rC" raises "A" and "B" and
                // keeps "C" as the start of the next command.
                if (command.Contains("\r") && CommandReceived != null)
                {
                    //Split the commands
                    string[] commands = command.Split('\r');

                    //Remove the empty last element
                    int endingLen = commands.Length - 1;

                    //Check if there's an incomplete command at the end
                    if (command.EndsWith("\r"))
                    {
                        command = "";
                    }
                    else
                        command = commands[commands.Length - 1];

                    for (int i = 0; i < endingLen; i++)
                    {
                        CommandReceived(this, new DataReceivedEventArgs(commands[i]));
                    }
                }
            }
        }

        /// <summary>
        /// Used to disconnect from the port
        /// </summary>
        public void Disconnect()
        {
            // Disconnected is raised even when no port was open, using the last port name given to
            // Connect.
            if (CurrentPort != null && CurrentPort.IsOpen)
                CurrentPort.Close();
            
            CurrentPort = null;

            if (Disconnected != null)
            {
                Disconnected(this, new ConnectionEventArgs(this.PortName, null));
            }
        }

        /// <summary>
        /// Writes data to the port
        /// </summary>
        /// <param name="data"></param>
        public void Write(String data)
        {
            // Any failure is swallowed, including having no port connected, so the data is
            // silently dropped.
            try
            {
                this.CurrentPort.Write(data);
            }
            catch
            {
            }
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
        }

        #endregion
    }
}
