/*
 * Sends and receives text to a controller over either a serial port or a TCP socket, behind one
 * set of calls. Open picks the transport from PortName. A name starting with "tcp" is split into a
 * host and port and connected with a wait that a BackgroundWorker can cancel; any other name opens
 * a serial port using the static defaults. After Open at most one of the two connection fields is
 * set, and the other members act on whichever one is set. When neither is set, writes are ignored
 * and reads return an empty string.
 */
using System;
using System.ComponentModel;
using System.Text;
using System.IO.Ports;
using System.Net.Sockets;
using System.Threading;
using System.Threading.Tasks;

namespace Evrelio.Controllers
{
    public class ControllerConnection : IDisposable
    {
        /// <summary>
        /// Copied into each serial port that Open creates, so changing these affects later opens,
        /// not a port that is already open.
        /// </summary>
        public static int DefaultBaudRate = 115200;
        public static int DefaultDataBits = 8;
        public static Parity DefaultParity = Parity.None;
        public static StopBits DefaultStopBits = StopBits.One;
        public static Handshake DefaultHandshake = Handshake.None;
        public static int DefaultReadTimeout = 100;
        public static int DefaultWriteTimeout = 100;

        public bool IsOpen
        {
            get
            {
                if (currentSerialPort != null) return currentSerialPort.IsOpen;
                else if (currentTcpConnection != null) return currentTcpConnection.Connected;
                return false;
            }
        }

        /// <summary>
        /// Applies only to the current connection; each Open builds a new port or client with
        /// default timeouts, so set this again after opening.
        /// </summary>
        public int WriteTimeout
        {
            set
            {
                if (currentSerialPort != null) currentSerialPort.WriteTimeout = value;
                if (currentTcpConnection != null) currentTcpConnection.SendTimeout = value;
            }
        }

        public int ReadTimeout
        {
            set
            {
                if (currentSerialPort != null) currentSerialPort.ReadTimeout = value;
                if (currentTcpConnection != null) currentTcpConnection.ReceiveTimeout = value;
            }
        }

        public string PortName { get; set; }

        SerialPort currentSerialPort = null;
        TcpClient currentTcpConnection = null;

        public ControllerConnection(string url)
        {
            PortName = url;
        }

        public void Open(BackgroundWorker worker)
        {
            try
            {
                // Errors from closing a previous connection are swallowed so they cannot stop a
                // reopen.
                Close();
            }
            catch
            {
            }

            if (PortName.StartsWith("tcp", StringComparison.CurrentCultureIgnoreCase))
            {
                string[] bits = PortName.Split(':');
                string ipaddress = bits[1];
                int port = Convert.ToInt32(bits[2]);

                var cts = new CancellationTokenSource();
                var token = cts.Token;

                // Polls the worker every 200 ms and turns its CancellationPending into a token
                // cancel; it exits once the token is cancelled from either side.
                var cancellationTask = Task.Factory.StartNew(() =>
                {
                    while (!token.IsCancellationRequested)
                    {
                        if (worker.CancellationPending)
                        {
                            cts.Cancel();
                            return;
                        }

                        Thread.Sleep(200);
                    }
                });

                TcpClient tmpClient = new TcpClient();
                var connectResult = tmpClient.BeginConnect(ipaddress, port, null, null);

                var waitHandles = new[] { connectResult.AsyncWaitHandle, token.WaitHandle };
                // Returns 0 when the connect attempt finishes, or 1 when the worker asked to
                // cancel.
                int waitResult = WaitHandle.WaitAny(waitHandles);

                // Stops the polling task whichever handle fired.
                cts.Cancel();

                if (waitResult != 0)
                {
                    // A connect that completed with an error still returns 0 here; EndConnect
                    // below reports that error.
                    throw new Exception("Failed to connect.");
                }

                try
                {
                    // Rethrows any connect error; the client is closed first so it is released
                    // before the error propagates.
                    tmpClient.EndConnect(connectResult);
                }
                catch
                {
                    tmpClient.Close();
                    throw;
                }

                // Assigned only after a successful connect, so a failed TCP open leaves both
                // fields null.
                currentTcpConnection = tmpClient;
            }
            else
            {
                this.currentSerialPort = new SerialPort(this.PortName)
                {
                    BaudRate = DefaultBaudRate,
                    DataBits = DefaultDataBits,
                    Parity = DefaultParity,
                    StopBits = DefaultStopBits,
                    Handshake = DefaultHandshake,
                    ReadTimeout = DefaultReadTimeout,
                    WriteTimeout = DefaultWriteTimeout
                };

                this.currentSerialPort.Open();
            }
        }

        /// <summary>
        /// The discard methods only act on a serial port and do nothing for TCP.
        /// </summary>
        public void DiscardInBuffer()
        {
            if (currentSerialPort != null)
            {
                currentSerialPort.DiscardInBuffer();
            }
        }

        public void DiscardOutBuffer()
        {
            if (currentSerialPort != null)
            {
                currentSerialPort.DiscardOutBuffer();
            }
        }

        public void Write(string text)
        {
            if (currentSerialPort != null)
            {
                currentSerialPort.Write(text);
            }
            else if (currentTcpConnection != null)
            {
                // Encoding.ASCII turns any non-ASCII character into '?', so only 7-bit text goes
                // through unchanged.
                var bytes = System.Text.Encoding.ASCII.GetBytes(text); 
                currentTcpConnection.Client.Send(bytes);
            }
        }

        public string ReadExisting()
        {
            if (currentSerialPort != null)
            {
                return currentSerialPort.ReadExisting();
            }
            else if(currentTcpConnection != null)
            {
                // Reads only the bytes that have already arrived and returns an empty string when
                // none are waiting. Receive may return fewer bytes than requested, so only
                // bytesRead bytes are decoded.
                int bytesWaiting = currentTcpConnection.Available;

                if (bytesWaiting == 0)
                    return "";

                byte[] data = new byte[bytesWaiting];
                int bytesRead = currentTcpConnection.Client.Receive(data);
                return Encoding.ASCII.GetString(data, 0, bytesRead);
            }

            return "";
        }

        public void Close()
        {
            try
            {
                if (currentSerialPort != null) currentSerialPort.Close();
                if (currentTcpConnection != null) currentTcpConnection.Close();
            }
            finally
            {
                currentSerialPort = null;
                currentTcpConnection = null;
            }
        }

        public void Dispose()
        {
            // Close errors are swallowed here so that disposing never throws.
            try
            {
                Close();
            }
            catch
            {
            }
        }
    }
}
