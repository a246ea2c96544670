/*
 * Runs the DeviceEmulator form against a serial null modem while the test plays the PC on the
 * other end. The fixture is built once: it checks the pty shim, starts the null modem when needed,
 * runs the form on its own thread, connects it through its controls and opens the PC's port.
 * Dispose undoes these steps in reverse. RoborunEmulatorTests uses RoborunEmulator alone to check
 * a failed connect.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.IO.Ports;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using RenriRel.DeviceEmulator;
using Xunit;

namespace PrilaTro.Parts.Tests.Emulator
{
    /// <summary>
    /// DeviceEmulator's own form on its own UI thread, connected as a user does (port list, Connect) to /dev/ttyS81 of
    /// the null modem (stubs/null-modem, started here unless it runs already); the tests play the PC on /dev/ttyS80.
    /// </summary>
    public sealed class EmulatorOnNullModem : IDisposable
    {
        /// <summary>
        /// Five levels up from the test binary folder, then stubs/null-modem, where the start and
        /// stop scripts are.
        /// </summary>
        static readonly string NullModem = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/null-modem"));
        readonly bool startedNullModem;
        readonly Thread ui;
        EmulatorForm form;
        public SerialPort Pc;

        public EmulatorOnNullModem()
        {
            string shim = Environment.GetEnvironmentVariable("LD_PRELOAD");
            Assert.True(File.Exists(shim ?? ""), "The test host must start with stubs/null-modem/bin/ptyshim.so in LD_PRELOAD (gcc builds it, obj/null-modem.runsettings sets it); LD_PRELOAD=" + shim);
            // A missing /dev/ttyS80 means the null modem is not running; the flag makes Dispose
            // stop only a null modem started here.
            if (!File.Exists("/dev/ttyS80"))
            {
                RunNullModem("start");
                startedNullModem = true;
            }
            try
            {
                var loaded = new ManualResetEventSlim();
                // The form needs a thread with its own message loop; loaded is set on Shown, once
                // the form's handle exists, so Invoke below can reach it.
                ui = new Thread(() =>
                {
                    form = new EmulatorForm();
                    form.Shown += (s, e) => loaded.Set();
                    Application.Run(form);
                });
                ui.SetApartmentState(ApartmentState.STA);
                ui.Start();
                Assert.True(loaded.Wait(20000), "DeviceEmulator's form did not show");
                form.Invoke((Action)(() =>
                {
                    if (Field<RoborunEmulator>("emulator").IsConnected) Field<Button>("btnConnect").PerformClick();
                    Field<ComboBox>("ddlPort").SelectedItem = "/dev/ttyS81";
                    Field<Button>("btnConnect").PerformClick();
                }));
                Assert.True(Field<RoborunEmulator>("emulator").IsConnected, Field<RichTextBox>("txtLog").Text);
                Pc = new SerialPort("/dev/ttyS80", DeviceHelper.BaudRate);
                Pc.Open();
            }
            catch
            {
                Dispose();
                throw;
            }
        }

        T Field<T>(string name)
        {
            // Reads a private field of the form by name; a field that is not there makes GetField
            // return null and GetValue throw.
            return (T)typeof(EmulatorForm).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
        }

        static void RunNullModem(string script)
        {
            var info = new ProcessStartInfo("bash", Path.Combine(NullModem, script)) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            using (var process = Process.Start(info))
            {
                // A script still running after 30 seconds is killed and counts as failed, with its
                // output in the message.
                bool ended = process.WaitForExit(30000);
                if (!ended) process.Kill();
                Assert.True(ended && process.ExitCode == 0, "stubs/null-modem/" + script + " failed: " + process.StandardOutput.ReadToEnd() + process.StandardError.ReadToEnd());
            }
        }

        /// <summary>
        /// Sends text from the PC's end and collects the reply until done holds or the time is up.
        /// </summary>
        public string Exchange(string text, Func<string, bool> done, int milliseconds = 3000)
        {
            // Bytes left from an earlier exchange, such as the tail of a stream, are dropped
            // before sending.
            Pc.DiscardInBuffer();
            Pc.Write(text);
            string received = "";
            var watch = Stopwatch.StartNew();
            // Sleeps only when nothing waits; the caller gets whatever arrived, even when done
            // never held, and asserts on it.
            while (!done(received) && watch.ElapsedMilliseconds < milliseconds)
            {
                if (Pc.BytesToRead > 0)
                    received += Pc.ReadExisting();
                else
                    Thread.Sleep(10);
            }
            return received;
        }

        public string[] LogLines()
        {
            // The log box belongs to the UI thread, so its lines are read through Invoke.
            return (string[])form.Invoke((Func<string[]>)(() => Field<RichTextBox>("txtLog").Lines));
        }

        public void Dispose()
        {
            if (Pc != null) Pc.Close();
            if (form != null)
            {
                // The tray menu's Close is the way out that the form does not turn into hiding.
                form.Invoke((Action)(() => Field<ToolStripMenuItem>("mnuCloseEmulator").PerformClick()));
                ui.Join(10000);
            }
            if (startedNullModem) RunNullModem("stop");
        }
    }

    /// <summary>
    /// One emulator and null modem serve every test here, so each test starts from whatever the
    /// previous one left.
    /// </summary>
    public class EmulatorTests : IClassFixture<EmulatorOnNullModem>
    {
        readonly EmulatorOnNullModem emulator;

        public EmulatorTests(EmulatorOnNullModem emulator)
        {
            this.emulator = emulator;
        }

        [Fact]
        public void DiscoveryRequestIsAnsweredWithAck()
        {
            Assert.Equal("\u0006", emulator.Exchange("\u0005", r => r.Length > 0));
        }

        [Fact]
        public void BoardQueryIsAnsweredWithTrn()
        {
            Assert.Equal("TRN=FBL2XXX:FBL2360\r", emulator.Exchange("?trn\r", r => r.EndsWith("\r")));
        }

        [Fact]
        public void LogShowsEachCommandAndReplyOnItsOwnLine()
        {
            emulator.Exchange("?trn\r", r => r.EndsWith("\r"));
            // The reply is logged just after it is written.
            SpinWait.SpinUntil(() => Array.IndexOf(emulator.LogLines(), "TRN=FBL2XXX:FBL2360") >= 0, 2000);

            var lines = emulator.LogLines();
            Assert.Contains("?trn", lines);
            Assert.Contains("TRN=FBL2XXX:FBL2360", lines);
        }

        [Fact]
        public void ConfigurationCommandIsAcknowledged()
        {
            Assert.Equal("+\r", emulator.Exchange("^ECHOF 1\r", r => r.EndsWith("\r")));
        }

        [Fact]
        public void QueryEndingInHash10StreamsUntilHashC()
        {
            // Waits for at least three A lines after a carriage return, each line carrying five
            // colon-separated integers.
            string stream = emulator.Exchange("?A_?V_# 10\r", r => Regex.Matches(r, "\rA=").Count >= 3, 5000);
            Assert.Matches(@"^(?:(?:A|V)=-?\d+(?::-?\d+){4}\r)+", stream);

            // After # C the port is drained for 300 ms; an exchange that sends nothing must then
            // receive nothing for 500 ms.
            emulator.Exchange("# C\r", r => false, 300);
            Assert.Equal("", emulator.Exchange("", r => false, 500));
        }
    }

    public class RoborunEmulatorTests
    {
        [Fact]
        public void FailedOpenRaisesConnectionFailed()
        {
            var emulator = new RoborunEmulator();
            ConnectionEventArgs failed = null;
            emulator.ConnectionFailed += (s, e) => failed = e;

            // The test expects /dev/ttyS79 to fail to open, and since failed is read right after
            // Connect, the event must be raised before Connect returns.
            emulator.Connect("/dev/ttyS79");

            Assert.Equal("/dev/ttyS79", failed.PortName);
            Assert.NotNull(failed.Error);
            Assert.False(emulator.IsConnected);
        }
    }
}
