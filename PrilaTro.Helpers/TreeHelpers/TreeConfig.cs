/*
 * Holds the board description for a property grid: the controller model plus control-board,
 * power-board, calibration, image and pinout settings, each created by its field initialiser so
 * none starts null. CreatePinoutForm turns the pinout settings into a window. For each set pinout
 * it builds a group box with the picture on the left and the detail lines stacked to its right,
 * then sizes the box to fit.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

namespace PrilaTro.TreeHelpers
{
	/// <summary>
	/// The board description a tree file carries in its root Text. Every part exists from construction, so a
	/// fresh config also describes an unknown board.
	/// </summary>
	[Serializable]
	[TypeConverter(typeof(PropertySorter))]
	public class TreeConfig
	{
		#region Private Variables
		private ControllerModel _model = ControllerModel.Undefined;
		private ControlBoardTreeConfig _controlBoardConfig = new ControlBoardTreeConfig();
		private PowerBoardTreeConfig _powerBoardConfig = new PowerBoardTreeConfig();
		private CalibrationParametersConfig _calibrationParameters = new CalibrationParametersConfig();
		private TreeImageList _treeImageList = new TreeImageList();
		private PinoutFormConfig _pinoutForm = new PinoutFormConfig();
		#endregion

		[Category("Configuration"), PropertyOrder(10),
		DefaultValue(ControllerModel.Undefined),
		Description("Determines whether the tree describes a control board or a power board.")]
		public ControllerModel Model
		{
			get { return _model; }
			set { _model = value; }
		}

		[Category("Configuration"), PropertyOrder(20),
		Description("The control board configuration.")]
		public ControlBoardTreeConfig ControlBoardConfig
		{
			get { return _controlBoardConfig; }
			set { _controlBoardConfig = value; }
		}

		[Category("Configuration"), PropertyOrder(30),
		Description("The power board configuration.")]
		public PowerBoardTreeConfig PowerBoardConfig
		{
			get { return _powerBoardConfig; }
			set { _powerBoardConfig = value; }
		}

		[Category("Configuration"), PropertyOrder(40),
		Description("The calibration parameters.")]
		public CalibrationParametersConfig CalibrationParameters
		{
			get { return _calibrationParameters; }
			set { _calibrationParameters = value; }
		}

		/// <summary>
		/// These attributes make the grid use TreeImageListEditor and TreeImageListConverter for
		/// this property instead of the defaults.
		/// </summary>
		[Category("Configuration"), PropertyOrder(50),
		Description("The images of the tree nodes."),
		Editor(typeof(TreeImageListEditor), typeof(UITypeEditor)),
		TypeConverter(typeof(TreeImageListConverter))]
		public TreeImageList TreeImageList
		{
			get { return _treeImageList; }
			set { _treeImageList = value; }
		}

		[Category("Configuration"), PropertyOrder(60),
		Description("The pinout form configuration.")]
		public PinoutFormConfig PinoutForm
		{
			get { return _pinoutForm; }
			set { _pinoutForm = value; }
		}

		/// <summary>
		/// Builds the pinout window: per set pinout its title, its picture and one label per detail line, each
		/// label registered under its line so SetAliases can rename it.
		/// </summary>
		public PinoutForm CreatePinoutForm()
		{
			PinoutForm form = new PinoutForm();
			// In expression position PinoutForm names this class's PinoutFormConfig property,
			// whereas in new PinoutForm() above it names the window type.
			form.Text = PinoutForm.FormTitle;
			FlowLayoutPanel panel = new FlowLayoutPanel() { Dock = DockStyle.Fill, AutoScroll = true };

			// The five slots are walked in order, and a slot whose IsPinoutSet is false adds no
			// box, so it leaves no gap.
			foreach (PinoutConfig pinout in new PinoutConfig[] { PinoutForm.Pinout1, PinoutForm.Pinout2, PinoutForm.Pinout3, PinoutForm.Pinout4, PinoutForm.Pinout5 })
			{
				if (!pinout.IsPinoutSet)
					continue;

				GroupBox box = new GroupBox() { Text = pinout.Title };
				// AutoSize makes the picture as large as its image, so its Right and Bottom used
				// below follow the image.
				PictureBox picture = new PictureBox() { Image = pinout.Image, SizeMode = PictureBoxSizeMode.AutoSize, Location = new Point(6, 19) };
				box.Controls.Add(picture);

				// top is the next free y in the label column and right the widest right edge so
				// far. Starting right at the picture's edge keeps a box with no details as wide as
				// its picture.
				int top = 19;
				int right = picture.Right;
				foreach (string line in pinout.Details)
				{
					Label lbl = new Label() { Text = line, AutoSize = true, Location = new Point(picture.Right + 6, top) };
					box.Controls.Add(lbl);
					// The form's key is the trimmed line, while the label still shows the line
					// with its spaces.
					form.AddLabel(line.Trim(), lbl);
					top += lbl.Height;
					right = Math.Max(right, lbl.Right);
				}
				// Adds a 6-pixel margin right and below, taking the taller of picture and label
				// column. E.g. picture Bottom 119 and three 13-pixel labels (top ends at 58) give
				// height 125.
				box.Size = new Size(right + 6, Math.Max(picture.Bottom, top) + 6);
				panel.Controls.Add(box);
			}

			form.Controls.Add(panel);
			return form;
		}
	}
}
