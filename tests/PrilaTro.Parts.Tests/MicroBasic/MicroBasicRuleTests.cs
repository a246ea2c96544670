/*
 * Small scripts are compiled without errors and run in the simulator console, and the text they
 * print is compared with what the language rules give. Printed asserts a clean compile and a
 * normal end, then strips the console's start and end messages so only the program's own output is
 * left. The tests cover operator precedence and grouping, Exit and Continue across nested loops,
 * carriage returns in output, GoSub returns and error positions after comment lines. The last test
 * answers the simulator's value dialogs from a timer to check GetValue returns the typed value and
 * that Stop aborts the program.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Evrelio.MicroBasic.Simulation;
using Xunit;
using static PrilaTro.Parts.Tests.MicroBasic.MicroBasicTest;

namespace PrilaTro.Parts.Tests.MicroBasic
{
    [Collection("MicroBasic")]
    public class MicroBasicRuleTests
    {
        static string Printed(params string[] lines)
        {
            var context = Compile(Script(lines));
            Assert.Empty(context.Errors);
            var output = Run(context.GetBinaryCode());
            Assert.EndsWith("Program terminated successfully.\n", output);
            // The output begins with "Program started.\n", which Substring skips.
            return output.Substring("Program started.\n".Length).Replace("Program terminated successfully.\n", "");
        }

        [Fact]
        public void OperatorsBindByPrecedenceAndGroupLeftToRight()
        {
            // Traced: 2 + 3 * 4 = 14; 8 - 3 - 2 = 3 from the left; 9 Mod 4 * 2 gives 1, so * binds
            // first and 9 Mod 8 is 1; 1 << 2 + 1 = 1 << 3 = 8; -2 * 3 = -6.
            Assert.Equal("14 3 1 8 -6 True", Printed(
                "Print(2 + 3 * 4, \" \", 8 - 3 - 2, \" \", 9 Mod 4 * 2, \" \", 1 << 2 + 1, \" \", -2 * 3, \" \", ToBool(Not 1 = 2 And 3 > 2))"));
        }

        [Fact]
        public void ExitLeavesTheNamedLoopThroughAnInnerLoopAndContinueGoesToItsTest()
        {
            // Traced: the inner Do leaves itself until i is 4, when Exit For ends the outer loop;
            // n stops at 3; at k = 2 Continue Do jumps to the test k < 2, which ends the loop.
            Assert.Equal("4 3 2", Printed(
                "Dim i As Integer",
                "Dim n As Integer",
                "For i = 1 To 10",
                "    Do",
                "        If i = 4 Then Exit For",
                "        Exit Do",
                "    Loop While True",
                "Next",
                "Do While True",
                "    n++",
                "    If n >= 3 Then Exit Do",
                "Loop",
                "Dim k As Integer",
                "Do",
                "    k++",
                "    If k = 2 Then Continue Do",
                "Loop While k < 2",
                "Print(i, \" \", n, \" \", k)"));
        }

        [Fact]
        public void PrintedCarriageReturnStartsALine()
        {
            // A printed "\r" shows in the console as "\r\n".
            Assert.Equal("15\r\n", Printed("Dim a As Integer", "a = 15", "Print(a, \"\\r\")"));
        }

        [Fact]
        public void GoSubReturnsAfterTheCall()
        {
            // n goes 0, then 1, then 3, and the program ends at Terminate before the label.
            Assert.Equal("3", Printed(
                "Dim n As Integer",
                "GoSub Twice",
                "GoSub Twice",
                "Print(n)",
                "Terminate",
                "Twice:",
                "n = n * 2 + 1",
                "Return"));
        }

        [Fact]
        public void ErrorPositionCountsDroppedLeadingComments()
        {
            var source = Script("' header", "' note", "Dim a As Integer", "a = 1 +* 2");
            var error = Assert.Single(Compile(source).Errors);
            Assert.Equal(3, error.Span.Location.Line);
            Assert.Equal(7, error.Span.Location.Column);
            // Position is the offset into the whole source, comment lines included, and points at
            // the '*' in column 7.
            Assert.StartsWith("* 2", source.Substring(error.Span.Location.Position));
        }

        [Fact]
        public void GetValueAsksTheUserAndStopAbortsTheProgram()
        {
            // The first value dialog is answered OK with 41, the second with Stop.
            var answers = new Queue<string>(new[] { "OK", "Stop" });
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                var form = Application.OpenForms.OfType<GetUserValueForm>().FirstOrDefault();
                if (form == null || answers.Count == 0) return;
                var answer = answers.Dequeue();
                form.Value = 41;
                // Sets the value, then clicks the button whose caption equals the queued answer.
                form.Controls.OfType<Button>().First(b => b.Text == answer).PerformClick();
            };
            timer.Start();
            var context = Compile(Script("Print(GetValue(_A, 1) + 1, \"\\n\")", "Print(GetConfig(_EE, 2))", "Print(\"not reached\")"));
            var output = Run(context.GetBinaryCode());
            timer.Dispose();

            // GetValue returns 41 and the program adds 1 before printing.
            Assert.Contains("Calling: GetValue(_A, 1)...returned 41.\r\n42\n", output);
            Assert.Contains("Program aborted by user.", output);
            // Stop on GetConfig's dialog ends the program before its last Print.
            Assert.DoesNotContain("not reached", output);
        }
    }
}
