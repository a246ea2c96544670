/*
 * Helpers here join script lines, compile them into a fresh CompilerContext and run the byte code
 * in a simulator console window; the compiler tests use them to check the byte code, the listing,
 * error positions and the simulated output of one larger script. MicroBasicTest's static
 * constructor registers the test constants list the first time any of its helpers is used, so
 * every compile sees _EE, _G and _A. Run keeps the calling thread pumping window messages while
 * the simulator works on a background thread, and fails if the program has not ended within the
 * wait.
 */
using System;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Evrelio.MicroBasic.Compiler;
using Evrelio.MicroBasic.Compiler.Common;
using Evrelio.MicroBasic.Simulation;
using Xunit;
using static PrilaTro.Parts.Tests.MicroBasic.MicroBasicTest;

namespace PrilaTro.Parts.Tests.MicroBasic
{
    // A small constants list, registered as the program's InitConstantList registers its enums.
    public enum TestConfig { _EE = 7, _ALIM = 8 }
    public enum TestCommand { _G = 0, _GO = 0 }
    public enum TestValue { _A = 0, _MOTAMPS = 0 }

    // Scripts, the compiler and the simulator console, as the editor joins them; the constants list is registered before
    // any of them runs.
    internal static class MicroBasicTest
    {
        static MicroBasicTest()
        {
            // A static constructor runs before the first access to any static member, so Script,
            // Compile and Run all see this list already registered.
            CompilerHelper.AddAndActivateList("test", TestConfig._EE, TestCommand._G, TestValue._A);
        }

        internal static string Script(params string[] lines)
        {
            return string.Join(Environment.NewLine, lines);
        }

        internal static CompilerContext Compile(string source)
        {
            var context = new CompilerContext();
            // Compile returns nothing useful itself; errors, warnings, byte code and listing are
            // all read back from the context afterwards.
            new MicroBasicCompiler().Compile(context, source);
            return context;
        }

        // Runs the byte code in the simulator console window, as the editor's Simulate does, and returns what it printed.
        internal static string Run(byte[] code)
        {
            using (var console = new MicroBasicSimulatorConsole())
            {
                var simulator = new StandardMicroBasicSimulator(console, code);
                console.Show();
                // A background thread keeps a simulator that never stops from holding the process
                // open after the run fails.
                var worker = new Thread(simulator.Start) { IsBackground = true };
                worker.Start();
                // Up to 1000 rounds of 10 ms, about ten seconds, during which the console's
                // messages are pumped so its window can keep working.
                for (int i = 0; i < 1000 && worker.IsAlive; i++)
                {
                    Application.DoEvents();
                    Thread.Sleep(10);
                }
                // A simulator still running at the end fails the run instead of returning partial
                // output.
                Assert.False(worker.IsAlive);
                // The console's first control holds everything the program printed.
                return console.Controls[0].Text;
            }
        }
    }

    /// <summary>
    /// xUnit runs tests of one collection one after another, so these classes never open simulator
    /// or editor windows at the same time.
    /// </summary>
    [Collection("MicroBasic")]
    public class MicroBasicCompilerTests
    {
        /// <summary>
        /// Traced: squares 0, 1, 4, 9 give sum 14; i leaves the For at 4, the While counts it down
        /// to 1 and ++i makes 2; 14 is not above 20 but above 10, so "mid " prints and big stays
        /// False.
        /// </summary>
        static readonly string FullScript = Script(
            "' squares, flags and a loop",
            "Option Explicit",
            "Dim i As Integer",
            "Dim sum As Integer",
            "Dim squares[4] As Integer",
            "Dim big As Boolean",
            "For i = 0 To 3",
            "    squares[i] = i * i",
            "    sum += squares[i]",
            "Next",
            "While i > 1",
            "    i--",
            "End While",
            "++i",
            "If sum > 20 Then",
            "    big = True",
            "ElseIf sum > 10 Then",
            "    Print(\"mid \")",
            "Else",
            "    Print(\"small \")",
            "End If",
            "GoSub Report",
            "SetConfig(_EE, 1, sum)",
            "SetTimerCount(1, 20)",
            "wait(5)",
            "While GetTimerCount(1) > 0",
            "End While",
            "Print(\"timer \", GetTimerCount(1))",
            "Terminate",
            "Report:",
            "Print(\"sum \", sum, \" i \", i, \" big \", ToBool(big), \"\\n\")",
            "Return");

        [Fact]
        public void CompileGivesByteCodeAndListing()
        {
            var context = Compile(FullScript);

            Assert.Empty(context.Errors);
            Assert.Empty(context.Warnings);
            var code = context.GetBinaryCode();
            Assert.NotEmpty(code);
            var listing = context.DeviceCode.ToString();
            Assert.Contains("Named constant: _EE", listing);
            // The listing ends with the total length of the very bytes GetBinaryCode returns.
            Assert.Contains(string.Format("@ Total Program Length is {0} byte(s).", code.Length), listing);
            // The listing shows the bytes as decimals right-aligned to three places and joined by
            // ", ".
            Assert.Contains(string.Join(", ", code.Take(5).Select(b => ((int)b).ToString().PadLeft(3))), listing);
        }

        [Fact]
        public void CompileErrorsCarryLineAndColumn()
        {
            var syntax = Compile(Script("Dim a As Integer", "a = (1 + ", "Print(a)"));
            var error = Assert.Single(syntax.Errors);
            Assert.Equal(1, error.Span.Location.Line);
            Assert.Equal(9, error.Span.Location.Column);

            var label = Compile(Script("Dim a As Integer", "a = 1", "  GoTo Missing"));
            error = Assert.Single(label.Errors);
            Assert.Contains("Missing", error.Message);
            // Columns count from zero too: "  GoTo " is 7 characters, so column 7 points at the
            // label name.
            Assert.Equal(2, error.Span.Location.Line);
            Assert.Equal(7, error.Span.Location.Column);
        }

        [Fact]
        public void SimulatorRunsTheCompiledScript()
        {
            var output = Run(Compile(FullScript).GetBinaryCode());

            // Report prints the traced values; ToBool turns the Boolean into False.
            Assert.Contains("sum 14 i 2 big False\n", output);
            Assert.Contains("mid ", output);
            // The simulator logs each device call with its evaluated arguments, here sum as 14.
            Assert.Contains("Calling: SetConfig(_EE, 1, 14)", output);
            // The While only ends once the timer counted down to 0.
            Assert.Contains("timer 0", output);
            Assert.Contains("Program terminated successfully.", output);
        }
    }
}
