/*
 * Checks ControllerConnection over TCP against a loopback listener: a "tcp:host:port" name opens a
 * socket that carries writes to the listener and brings its replies back through ReadExisting,
 * while a name without a port, or a port nobody listens on, makes Open throw and leaves the
 * connection closed.
 */
using System;
using System.ComponentModel;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Evrelio.Controllers;
using Xunit;

namespace PrilaTro.Parts.Tests.Controllers
{
    public class ControllerConnectionTests
    {
        [Fact]
        public void TcpConnectionWritesAndReadsThroughTheSocket()
        {
            // Port 0 lets the system choose a free port, which is read back from LocalEndpoint.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            try
            {
                int port = ((IPEndPoint)listener.LocalEndpoint).Port;
                using (var connection = new ControllerConnection("tcp:127.0.0.1:" + port))
                {
                    connection.Open(new BackgroundWorker { WorkerSupportsCancellation = true });
                    Assert.True(connection.IsOpen);
                    // Accepting after Open works because the listener queues the pending
                    // connection.
                    using (var device = listener.AcceptTcpClient())
                    {
                        connection.Write("?trn\r");
                        var buffer = new byte[16];
                        var stream = device.GetStream();
                        int read = stream.Read(buffer, 0, buffer.Length);
                        Assert.Equal("?trn\r", Encoding.ASCII.GetString(buffer, 0, read));

                        var reply = Encoding.ASCII.GetBytes("TRN=A:B\r");
                        stream.Write(reply, 0, reply.Length);
                        string received = "";
                        // ReadExisting returns only what has arrived so far, so it is polled up to
                        // 50 times at 20 ms, about one second, until the whole reply is in.
                        for (int i = 0; i < 50 && received.Length < reply.Length; i++)
                        {
                            received += connection.ReadExisting();
                            Thread.Sleep(20);
                        }
                        Assert.Equal("TRN=A:B\r", received);
                    }
                }
            }
            finally
            {
                listener.Stop();
            }
        }

        [Fact]
        public void TcpNameWithoutPortOrWithAPortNoOneListensOnThrows()
        {
            var connection = new ControllerConnection("tcp:127.0.0.1");
            Assert.ThrowsAny<Exception>(() => connection.Open(new BackgroundWorker()));
            Assert.False(connection.IsOpen);

            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            // Stopping the listener frees the port, so connecting to it is refused.
            listener.Stop();
            connection = new ControllerConnection("tcp:127.0.0.1:" + port);
            Assert.ThrowsAny<Exception>(() => connection.Open(new BackgroundWorker()));
            Assert.False(connection.IsOpen);
        }
    }
}
