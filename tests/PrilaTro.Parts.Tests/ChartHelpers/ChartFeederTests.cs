/*
 * Drives ChartFeeder with fixed captures from two boards, in the order the callers use: a saved
 * chart choice, the boards' configuration, then replies or diagnostic columns, then a flush or
 * timer tick. It checks the query string sent to the board, the channel and index selections, and
 * the points drawn on an AxStrip. The expected numbers also pin down how a capture's index, mask,
 * shift, multiplier and offset turn a raw reply into a plotted value.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using AxSTRIPLib;
using PrilaTro.ChartHelpers;
using PrilaTro.TreeHelpers;
using Xunit;
using ZedGraph;

namespace PrilaTro.Parts.Tests.ChartHelpers
{
    /// <summary>
    /// The strip chart jobs, through ChartFeeder as Roborun and DiagnosticsControl use it.
    /// </summary>
    public class ChartFeederTests
    {
        /// <summary>
        /// Index picks a colon-separated value of the reply, counted from 1: "V=120:245" charts
        /// 245, and the multiplier 0.1 makes it 24.5.
        /// </summary>
        private static readonly PowerBoardCapture Volts = new PowerBoardCapture { Caption = "Battery Volts", QueryString = "V", Index = 2, ChartMultiplier = 0.1 };
        private static readonly PowerBoardCapture Amps1 = new PowerBoardCapture { Caption = "Motor Amps 1", QueryString = "A", Index = 1 };
        /// <summary>
        /// The offset is added to the picked value: "A=30:-40" gives -40 + 5 = -35.
        /// </summary>
        private static readonly PowerBoardCapture Amps2 = new PowerBoardCapture { Caption = "Motor Amps 2", QueryString = "A", Index = 2, ChartOffset = 5 };
        /// <summary>
        /// The mask is applied before the shift, a positive shift moving right and a negative one
        /// left: HS=7 gives (7 &amp; 2) &gt;&gt; 1 = 1, times 20, so 20, and (7 &amp; 1) &lt;&lt; 2
        /// = 4 for HallA4.
        /// </summary>
        private static readonly PowerBoardCapture HallB = new PowerBoardCapture { Caption = "Hall B", QueryString = "HS", ValueMask = 2, ValueShift = 1, ChartMultiplier = 20 };
        private static readonly PowerBoardCapture HallA4 = new PowerBoardCapture { Caption = "Hall A x4", QueryString = "HS", ValueMask = 1, ValueShift = -2 };
        private static readonly PowerBoardCapture Speed = new PowerBoardCapture { Caption = "Speed", QueryString = "S" };

        /// <summary>
        /// The feeder as the designers make it: the list properties come from resource keys that are absent.
        /// </summary>
        private static ChartFeeder NewFeeder(ChartConfigType type)
        {
            return new ChartFeeder { ActiveChannels = null, OffChannels = null, OnChannels = null, SelectedIndecis = null, ConfigType = type };
        }

        private static PowerBoardTreeConfig Board(string prefix, string suffix, params PowerBoardCapture[] captures)
        {
            PowerBoardTreeConfig board = new PowerBoardTreeConfig { CommandPrefix = prefix, CommandSuffix = suffix };
            board.Captures.AddRange(captures);
            return board;
        }

        /// <summary>
        /// A chart choice as the settings hold it.
        /// </summary>
        private static string Choice(ChartConfigType type, params PowerBoardCapture[] captures)
        {
            List<ChartConfigSubItem> subItems = captures.Select(c => new ChartConfigSubItem { CaptureKey = c.Key, Color = "Blue" }).ToList();
            return new ChartConfig { Items = new List<ChartConfigItem> { new ChartConfigItem { Name = type.ToString(), SubItems = subItems } } }.ToXmlString();
        }

        private static PointPairList Points(AxStrip strip, int channel)
        {
            return (PointPairList)((ZedGraphControl)strip.Controls[0]).GraphPane.CurveList[channel.ToString()].Points;
        }

        [Fact]
        public void QueryStringAsksForTheChosenCapturesAndShownGroupsWithTheBoardsPrefixAndSuffix()
        {
            ChartFeeder feeder = NewFeeder(ChartConfigType.Controller);
            List<string> askedAfterClear = new List<string>();
            // Records the query string at each ChartCleared, showing it is already rebuilt when
            // the event comes after SetConfiguration.
            feeder.ChartCleared += (s, e) => askedAfterClear.Add(feeder.QueryString);

            // Roborun loads the saved choice at start, before a board is known.
            feeder.SetCurrentChartConfig(Choice(ChartConfigType.Controller, Volts, Amps1, Amps2));
            Assert.Equal("", feeder.QueryString);
            feeder.SetConfiguration(Board("# C_", "# 10", Volts), Board("", "", Amps1, Amps2));
            // Prefix and suffix come from the first board, the second's being empty; Amps1 and
            // Amps2 share query A, which is asked once.
            Assert.Equal("# C_?V_?A_# 10", feeder.QueryString);
            Assert.Equal("# C_?V_?A_# 10", askedAfterClear.Last());

            feeder.ShowStatusFlag = true;
            feeder.ShowAnalogInputs = true;
            feeder.UpdateQueryString();
            // The status-flag and analog-input groups go after the captures' queries and before
            // the suffix, and they do not enter ActiveChannels.
            Assert.Equal("# C_?V_?A_?FS_?AI_# 10", feeder.QueryString);
            lock (feeder.lkChannels)
                Assert.Equal(new[] { "V", "A" }, feeder.ActiveChannels.Keys);
        }

        [Fact]
        public void RepliesToTheCapturesAreDrawnScaledOnTheirChannelsAtFlush()
        {
            AxStrip strip = new AxStrip();
            ChartFeeder feeder = NewFeeder(ChartConfigType.Controller);
            feeder.SetChart(strip);
            feeder.SetCurrentChartConfig(Choice(ChartConfigType.Controller, Volts, Amps2, HallB, HallA4));
            feeder.SetConfiguration(Board("", "# 10", Volts, HallB, HallA4), Board("", "", Amps1, Amps2));

            // FID and FS replies match no chosen capture, so they return false.
            Assert.True(feeder.ProcessCommand("V=120:245"));
            Assert.True(feeder.ProcessCommand("A=30:-40"));
            Assert.True(feeder.ProcessCommand("HS=7"));
            Assert.False(feeder.ProcessCommand("FID=v2.0"));
            Assert.False(feeder.ProcessCommand("FS=3"));
            Assert.Empty(Points(strip, 0));

            feeder.Flush();
            // Channels follow the order of the choice: Volts 0, Amps2 1, HallB 2, HallA4 3; the
            // fifth channel receives nothing.
            Assert.Equal(24.5, Points(strip, 0).Single().Y, 6);
            Assert.Equal(-35, Points(strip, 1).Single().Y);
            Assert.Equal(20, Points(strip, 2).Single().Y);
            Assert.Equal(4, Points(strip, 3).Single().Y);
            Assert.Empty(Points(strip, 4));
        }

        [Fact]
        public void SavedChartChoiceComesBackAndKeepsCapturesTheBoardLacks()
        {
            PowerBoardTreeConfig controlBoard = Board("", "# 10", Volts), powerBoard = Board("", "", Amps1, Amps2);
            ChartFeeder feeder = NewFeeder(ChartConfigType.Controller);
            feeder.SetConfiguration(controlBoard, powerBoard);
            feeder.SetCurrentChartConfig(Choice(ChartConfigType.Controller, Amps2, Speed, Volts));
            // Speed is on no board, so its channel 1 is kept but off, while Amps2 and Volts are on
            // at 0 and 2.
            Assert.Equal(new[] { 0, 2 }, feeder.OnChannels);
            string saved = feeder.GetCurrentChartConfig();

            // This feeder gets the choice before any board, as at start-up, and must still end
            // with the same saved text and indexes.
            ChartFeeder again = NewFeeder(ChartConfigType.Controller);
            again.SetCurrentChartConfig(saved);
            again.SetConfiguration(controlBoard, powerBoard);

            Assert.Equal(saved, again.GetCurrentChartConfig());
            Assert.Equal(feeder.SelectedIndecis, again.SelectedIndecis);
            // The order follows the choice, A then V, and Speed, which no board has, is not asked
            // for.
            Assert.Equal("?A_?V_# 10", again.QueryString);
        }

        [Fact]
        public void ChoiceWithoutThisChartsItemFallsBackOnTheDefault()
        {
            ChartFeeder feeder = NewFeeder(ChartConfigType.Controller);
            feeder.SetConfiguration(Board("", "# 10", Volts, Amps1), Board("", "", Amps2));
            feeder.SetDefaultConfig(Choice(ChartConfigType.Controller, Amps1), false);
            Assert.Equal("", feeder.QueryString);

            // A choice with only a Plot item has nothing for this Controller feeder, so the
            // default's Amps1 is used; 2 is its place among the boards' captures counted from 1
            // (Volts 1, Amps1 2).
            feeder.SetCurrentChartConfig(Choice(ChartConfigType.Plot, Volts));
            Assert.Equal(new[] { 2 }, feeder.SelectedIndecis.Where(i => i > 0));
            feeder.SetCurrentChartConfig("");
            Assert.Equal(new[] { 2 }, feeder.SelectedIndecis.Where(i => i > 0));
        }

        [Fact]
        public void DiagnosticColumnsAreDrawnOnTheOnChannelsCustomDeltaXApart()
        {
            AxStrip strip = new AxStrip();
            ChartFeeder feeder = NewFeeder(ChartConfigType.Run);
            feeder.ConfigType = ChartConfigType.Plot;
            feeder.CustomDeltaX = 0.02;
            feeder.SetChart(strip);
            feeder.SetCaptures(new PowerBoardCaptureCollection { Amps1, Volts, HallB });
            // The on channels point at places 3 and 1 of the capture collection, HallB and Amps1,
            // in the order of the choice.
            feeder.SetDefaultConfig(Choice(ChartConfigType.Plot, HallB, Amps1), true);
            Assert.Equal(new[] { 3, 1 }, feeder.OnChannels.Select(c => feeder.SelectedIndecis[c]));

            // Each inner list is one on channel's column of raw values, plotted CustomDeltaX
            // (0.02) apart rather than by the 0.001 argument. HallB's null leaves no point at 0.02
            // while X still advances, and 2 and 6 both give (v & 2) >> 1 = 1, times 20, so 20.
            feeder.AddArray(0.001, new List<List<int?>> { new List<int?> { 2, null, 6 }, new List<int?> { 10, 20, 30 } }, new StringBuilder());
            feeder.UpdateTimer();

            Assert.Equal(new[] { 0, 0.04 }, Points(strip, 0).Select(p => p.X));
            Assert.Equal(new double[] { 20, 20 }, Points(strip, 0).Select(p => p.Y));
            Assert.Equal(new[] { 0, 0.02, 0.04 }, Points(strip, 1).Select(p => p.X));
            Assert.Equal(new double[] { 10, 20, 30 }, Points(strip, 1).Select(p => p.Y));
        }
    }
}
