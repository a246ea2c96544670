using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using AxSTRIPLib;
using Drawing3D;
using PrilaTro.TreeHelpers;

namespace PrilaTro.ChartHelpers
{
	/// <summary>
	/// Feeds a strip chart with the captures the user picks: one row a channel, with a check box (on or off), a
	/// colour and a combo box of the captures by Caption. A channel plots on the chart's variable of its number.
	/// The choice is held by capture Key, so it outlives a board without that capture. The Run tab queries the
	/// controller with QueryString and hands each reply to ProcessCommand; the Diagnostics tab queries by itself and
	/// hands columns of values to AddArray. Points wait for Flush (or UpdateTimer) to be drawn.
	/// </summary>
	public class ChartFeeder : UserControl
	{
		private const int ChannelCount = 8;
		private static readonly Color[] Palette = { Color.Red, Color.Blue, Color.Green, Color.DarkOrange, Color.Purple, Color.Brown, Color.DeepPink, Color.Teal };

		private readonly CheckBox[] checks = new CheckBox[ChannelCount];
		private readonly Label[] swatches = new Label[ChannelCount];
		private readonly ComboBox[] combos = new ComboBox[ChannelCount];
		private readonly string[] keys = new string[ChannelCount];
		private readonly Button btnConfig = new Button { Text = "Default", Visible = false, Enabled = false };
		private readonly Cube3D cube = new Cube3D { Visible = false };
		private readonly Stopwatch clock = Stopwatch.StartNew();
		private readonly List<Tuple<int, double, double>> pending = new List<Tuple<int, double, double>>();
		private PowerBoardCaptureCollection captures = new PowerBoardCaptureCollection();
		private Dictionary<string, Dictionary<int, int>> activeChannels = new Dictionary<string, Dictionary<int, int>>();
		private List<ChartConfigSubItem> defaultChoice;
		private AxStrip strip;
		private double arrayX;
		private bool applying;
		private bool showCube;

		/// <summary>
		/// Guards ActiveChannels, which maps each queried command to its channels and the value Index each reads.
		/// </summary>
		public readonly object lkChannels = new object();

		public event EventHandler ChartCleared;

		public ChartFeeder()
		{
			Size = new Size(340, 392);
			for (int i = 0; i < ChannelCount; i++)
			{
				int channel = i;
				checks[i] = new CheckBox { Location = new Point(4, 6 + 26 * i), Size = new Size(16, 16) };
				swatches[i] = new Label { Location = new Point(24, 6 + 26 * i), Size = new Size(16, 16), BackColor = Palette[i], BorderStyle = BorderStyle.FixedSingle };
				combos[i] = new ComboBox { Location = new Point(46, 4 + 26 * i), Width = 290, DropDownStyle = ComboBoxStyle.DropDownList, Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right };
				checks[i].CheckedChanged += (s, e) => { if (!applying) ChoiceChanged(); };
				combos[i].SelectionChangeCommitted += (s, e) =>
				{
					keys[channel] = combos[channel].SelectedIndex > 0 ? captures[combos[channel].SelectedIndex - 1].Key : null;
					ChoiceChanged();
				};
				swatches[i].Click += (s, e) => PickColor(channel);
				Controls.AddRange(new Control[] { checks[i], swatches[i], combos[i] });
			}
			btnConfig.Location = new Point(46, 4 + 26 * ChannelCount);
			btnConfig.Click += (s, e) => { Apply(defaultChoice); ChoiceChanged(); };
			Controls.Add(btnConfig);
			cube.Bounds = new Rectangle(4, 34 + 26 * ChannelCount, 332, 146);
			cube.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			Controls.Add(cube);
			FillCombos();
		}

		#region Properties set by the designers

		public Dictionary<string, Dictionary<int, int>> ActiveChannels
		{
			get { return activeChannels; }
			set { lock (lkChannels) activeChannels = value ?? new Dictionary<string, Dictionary<int, int>>(); }
		}

		public string CommandPrefix { get; set; } = "";

		public string CommandSuffix { get; set; } = "";

		/// <summary>
		/// Names this feeder's item in a saved chart choice, so one string may hold the choices of several charts.
		/// </summary>
		public ChartConfigType ConfigType { get; set; }

		/// <summary>
		/// The X step between the rows given to AddArray; 0 takes the step AddArray is given.
		/// </summary>
		public double CustomDeltaX { get; set; }

		/// <summary>
		/// While set, the replies and log lines taken are appended to &lt;ConfigType&gt;.log beside the program.
		/// </summary>
		public bool IsRecording { get; set; }

		/// <summary>
		/// The channels that are checked and whose capture the board has.
		/// </summary>
		public List<int> OnChannels
		{
			get { return Enumerable.Range(0, ChannelCount).Where(c => checks[c].Checked && IndexOf(keys[c]) >= 0).ToList(); }
			set { SetChecks(value, true); }
		}

		public List<int> OffChannels
		{
			get { return Enumerable.Range(0, ChannelCount).Except(OnChannels).ToList(); }
			set { SetChecks(value, false); }
		}

		/// <summary>
		/// Per channel, 1 + the index in Captures of its capture; 0 for none.
		/// </summary>
		public List<int> SelectedIndecis
		{
			get { return keys.Select(k => IndexOf(k) + 1).ToList(); }
			set
			{
				List<int> indecis = value ?? new List<int>();
				for (int c = 0; c < ChannelCount && c < indecis.Count; c++)
					keys[c] = indecis[c] > 0 && indecis[c] <= captures.Count ? captures[indecis[c] - 1].Key : null;
				FillCombos();
				UpdateQueryString();
			}
		}

		// The groups of the Run tab's monitor; each adds its query, read back from the device's cache.
		public bool ShowStatusFlag { get; set; }
		public bool ShowMotorStatusFlag { get; set; }
		public bool ShowFaultFlag { get; set; }
		public bool ShowDigitalInputs { get; set; }
		public bool ShowDigitalOutputs { get; set; }
		public bool ShowAnalogInputs { get; set; }
		public bool ShowPulseInputs { get; set; }

		/// <summary>
		/// Shows the 3D cube in the room below the channels. Nothing turns it on, and no query for its angles is known, so
		/// it stays at rest.
		/// </summary>
		public bool ShowCube
		{
			get { return showCube; }
			set { showCube = value; cube.Visible = value; }
		}

		// Groups that nothing turns on and no query is known for.
		public bool ShowBMS { get; set; }
		public bool ShowGyroscope { get; set; }
		public bool ShowPosition { get; set; }
		public bool ShowQuaternion { get; set; }
		public bool ShowSensors { get; set; }

		#endregion

		public PowerBoardCaptureCollection Captures
		{
			get { return captures; }
		}

		public string QueryString { get; private set; } = "";

		public void ShowConfigButton(bool show)
		{
			btnConfig.Visible = show;
		}

		public void SetChart(AxStrip chart)
		{
			strip = chart;
			SetColors();
		}

		public void SetCaptures(PowerBoardCaptureCollection captureCollection)
		{
			captures = captureCollection;
			FillCombos();
			ChoiceChanged();
		}

		/// <summary>
		/// The captures of both boards, the control board's first; the query's prefix and suffix are the control
		/// board's.
		/// </summary>
		public void SetConfiguration(PowerBoardTreeConfig controlBoard, PowerBoardTreeConfig powerBoard)
		{
			CommandPrefix = controlBoard.CommandPrefix;
			CommandSuffix = controlBoard.CommandSuffix;
			PowerBoardCaptureCollection both = new PowerBoardCaptureCollection();
			both.AddRange(controlBoard.Captures);
			both.AddRange(powerBoard.Captures);
			SetCaptures(both);
		}

		/// <summary>
		/// Asks, in one line, for each on channel's query once, then for each shown group:
		/// CommandPrefix + "?A_?V_?FS_" + CommandSuffix. Empty when there is nothing to ask.
		/// </summary>
		public void UpdateQueryString()
		{
			Dictionary<string, Dictionary<int, int>> active = new Dictionary<string, Dictionary<int, int>>();
			foreach (int channel in OnChannels)
			{
				PowerBoardCapture capture = CaptureOf(channel);
				string query = capture.QueryString.ToUpper();
				if (!active.ContainsKey(query))
					active[query] = new Dictionary<int, int>();
				active[query][channel] = capture.Index;
			}
			ActiveChannels = active;

			List<string> queries = active.Keys.ToList();
			bool[] shown = { ShowStatusFlag, ShowMotorStatusFlag, ShowFaultFlag, ShowDigitalInputs, ShowDigitalOutputs, ShowAnalogInputs, ShowPulseInputs };
			string[] groups = { "FS", "FM", "FF", "D", "DO", "AI", "PI" };
			for (int i = 0; i < groups.Length; i++)
				if (shown[i] && !queries.Contains(groups[i]))
					queries.Add(groups[i]);

			QueryString = queries.Count == 0 ? "" : CommandPrefix + string.Concat(queries.Select(q => "?" + q + "_")) + CommandSuffix;
		}

		/// <summary>
		/// Takes a reply "NAME=v1:v2:…" to a queried capture: each channel of NAME gets its capture's value, scaled,
		/// at the time since RestartTimer. Returns false, and takes nothing, for any other line.
		/// </summary>
		public bool ProcessCommand(string data)
		{
			int at = data == null ? -1 : data.IndexOf('=');
			if (at < 0)
				return false;

			Dictionary<int, int> channels;
			lock (lkChannels)
				if (!activeChannels.TryGetValue(data.Substring(0, at).Trim().ToUpper(), out channels))
					return false;

			List<int?> values = TreeHelper.SplitIntegerArgs(data.Substring(at + 1).Trim(), ":");
			double x = clock.Elapsed.TotalSeconds;
			foreach (KeyValuePair<int, int> channel in channels)
				if (channel.Value >= 1 && channel.Value <= values.Count && values[channel.Value - 1].HasValue)
					Add(channel.Key, x, values[channel.Value - 1].Value);
			Record(data + Environment.NewLine);
			return true;
		}

		/// <summary>
		/// Takes one column of raw values per on channel, in OnChannels' order; row n is plotted one X step after
		/// row n - 1. Missing values are skipped.
		/// </summary>
		public void AddArray(double deltaX, List<List<int?>> values, StringBuilder log)
		{
			List<int> on = OnChannels;
			double step = CustomDeltaX != 0 ? CustomDeltaX : deltaX;
			int rows = values.Count == 0 ? 0 : values.Max(column => column.Count);
			for (int row = 0; row < rows; row++, arrayX += step)
				for (int i = 0; i < values.Count && i < on.Count; i++)
					if (row < values[i].Count && values[i][row].HasValue)
						Add(on[i], arrayX, values[i][row].Value);
			Record(log.ToString());
		}

		/// <summary>
		/// Draws the points taken since the last call.
		/// </summary>
		public void Flush()
		{
			Tuple<int, double, double>[] points;
			lock (pending)
			{
				points = pending.ToArray();
				pending.Clear();
			}
			if (strip == null)
				return;
			foreach (Tuple<int, double, double> point in points)
				strip.AddXY((short)point.Item1, point.Item2, point.Item3);
		}

		public void UpdateTimer()
		{
			Flush();
		}

		/// <summary>
		/// Starts X again at 0 and drops the points not drawn yet.
		/// </summary>
		public void RestartTimer()
		{
			clock.Restart();
			arrayX = 0;
			lock (pending)
				pending.Clear();
		}

		#region Chart choice

		/// <summary>
		/// The on channels' capture keys and colours, as a ChartConfig with one item named after ConfigType. Checked
		/// channels whose capture this board lacks are kept.
		/// </summary>
		public string GetCurrentChartConfig()
		{
			ChartConfigItem item = new ChartConfigItem
			{
				Name = ConfigType.ToString(),
				SubItems = Enumerable.Range(0, ChannelCount).Where(c => checks[c].Checked && keys[c] != null)
					.Select(c => new ChartConfigSubItem { CaptureKey = keys[c], Color = ColorTranslator.ToHtml(swatches[c].BackColor) }).ToList(),
			};
			return new ChartConfig { Items = new List<ChartConfigItem> { item } }.ToXmlString();
		}

		/// <summary>
		/// Takes this chart's item of a saved choice, or the default choice where the text holds none.
		/// </summary>
		public void SetCurrentChartConfig(string config)
		{
			Apply(Find(config) ?? defaultChoice);
			ChoiceChanged();
		}

		/// <summary>
		/// Keeps this chart's item of the text as the default choice, which the config button and a saved choice
		/// without this chart's item fall back on; apply takes it at once.
		/// </summary>
		public void SetDefaultConfig(string config, bool apply)
		{
			defaultChoice = Find(config);
			btnConfig.Enabled = defaultChoice != null;
			if (!apply)
				return;
			Apply(defaultChoice);
			ChoiceChanged();
		}

		private List<ChartConfigSubItem> Find(string config)
		{
			ChartConfigItem item = ChartConfig.FromXmlString(config).Items.FirstOrDefault(o => o.Name == ConfigType.ToString());
			return item == null ? null : item.SubItems;
		}

		private void Apply(List<ChartConfigSubItem> choice)
		{
			if (choice == null)
				return;
			applying = true;
			for (int c = 0; c < ChannelCount; c++)
			{
				keys[c] = c < choice.Count ? choice[c].CaptureKey : null;
				checks[c].Checked = c < choice.Count;
				if (c < choice.Count)
					swatches[c].BackColor = ColorTranslator.FromHtml(choice[c].Color);
			}
			applying = false;
			FillCombos();
		}

		#endregion

		private void SetChecks(List<int> channels, bool on)
		{
			applying = true;
			foreach (int channel in channels ?? new List<int>())
				checks[channel].Checked = on;
			applying = false;
			UpdateQueryString();
		}

		/// <summary>
		/// A new choice: new queries, and the chart starts again, then ChartCleared lets the host ask anew.
		/// </summary>
		private void ChoiceChanged()
		{
			UpdateQueryString();
			RestartTimer();
			if (strip != null)
			{
				strip.ClearAll();
				strip.LastX = 0;
				SetColors();
			}
			if (ChartCleared != null)
				ChartCleared(this, EventArgs.Empty);
		}

		private void FillCombos()
		{
			for (int c = 0; c < ChannelCount; c++)
			{
				combos[c].Items.Clear();
				combos[c].Items.Add("");
				combos[c].Items.AddRange(captures.Select(o => (object)o.Caption).ToArray());
				combos[c].SelectedIndex = IndexOf(keys[c]) + 1;
			}
		}

		private void PickColor(int channel)
		{
			using (ColorDialog dialog = new ColorDialog { Color = swatches[channel].BackColor })
				if (dialog.ShowDialog(this) == DialogResult.OK)
					swatches[channel].BackColor = dialog.Color;
			SetColors();
		}

		private void SetColors()
		{
			if (strip != null)
				for (int c = 0; c < ChannelCount; c++)
					strip.set_VariableColor((short)c, swatches[c].BackColor);
		}

		private int IndexOf(string key)
		{
			return captures.FindIndex(o => o.Key == key);
		}

		private PowerBoardCapture CaptureOf(int channel)
		{
			return captures[IndexOf(keys[channel])];
		}

		/// <summary>
		/// Masks the raw value (a 0 mask keeps it whole), shifts it right (left when negative), then scales it by
		/// ChartMultiplier and adds ChartOffset.
		/// </summary>
		private void Add(int channel, double x, int raw)
		{
			PowerBoardCapture capture = CaptureOf(channel);
			long value = capture.ValueMask == 0 ? raw : raw & capture.ValueMask;
			value = capture.ValueShift >= 0 ? value >> capture.ValueShift : value << -capture.ValueShift;
			lock (pending)
				pending.Add(Tuple.Create(channel, x, value * capture.ChartMultiplier + capture.ChartOffset));
		}

		private void Record(string text)
		{
			if (IsRecording)
				File.AppendAllText(Path.Combine(Application.StartupPath, ConfigType + ".log"), text);
		}
	}
}
