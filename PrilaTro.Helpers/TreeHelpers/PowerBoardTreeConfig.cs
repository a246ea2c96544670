/*
 * Collects the settings for a power board view: the board model, SD card support, and the prefix
 * and suffix text for chart-variable commands. It also holds the list of captures offered in the
 * chart comboboxes, captions for status and fault flags, a checkbox count, a flag for the update
 * power logic button and three slider configurations. Every property is a direct field accessor
 * except the slider setters, which turn null into a new default PowerboardSliderConfig, so the
 * slider getters never return null. The collections start empty, but their setters accept null as
 * given. PropertySorterExpandable lets the whole object appear in a property grid as an expandable
 * entry named by its type.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms.Design;

namespace PrilaTro.TreeHelpers
{
    [Serializable]
	[TypeConverter(typeof(PropertySorterExpandable))]
    public class PowerBoardTreeConfig
    {
		#region Private Variables
		private string _controlBoardModel = "";
		private bool _sdCardSupport = false;
		private string _commandPrefix = "";
		/// <summary>
		/// Starts as "# 10" to match the DefaultValue on CommandSuffix.
		/// </summary>
		private string _commandSuffix = "# 10";
		/// <summary>
		/// The capture list and both caption lists start empty rather than null, so a new object
		/// can be read without null checks.
		/// </summary>
		private PowerBoardCaptureCollection _captures = new PowerBoardCaptureCollection();
		private System.Collections.Specialized.StringCollection _statusFlagCaptions = new System.Collections.Specialized.StringCollection();
		private System.Collections.Specialized.StringCollection _falutFlagCaptions = new System.Collections.Specialized.StringCollection();
		/// <summary>
		/// Defaults to 1, as the DefaultValue attribute also states.
		/// </summary>
		private int _numCheckBoxes = 1;
		private bool _updatePowerLogicEnabled = false;
		
		private PowerboardSliderConfig _slider1 = new PowerboardSliderConfig();
		private PowerboardSliderConfig _slider2 = new PowerboardSliderConfig();
		private PowerboardSliderConfig _slider3 = new PowerboardSliderConfig();
		#endregion

		[Category("Configuration"), PropertyOrder(5),
		DefaultValue(""),
		NotifyParentProperty(true),
		Description("Defines the control board model (RCB90, RCB100, RCB100M, RCB200, RCB290, RCB300, RCB340, RCB350, RCB390, RCB400, RCB450, RCB500, ...).")]
		public string ControlBoardModel
		{
			get { return _controlBoardModel; }
			set { _controlBoardModel = value; }
		}

		[Category("Configuration"),
		PropertyOrder(7),
		DefaultValue(false),
		NotifyParentProperty(true),
		Description("Determines whether controller is shipped with an SD Card.")]
		public bool SDCardSupport
		{
			get { return _sdCardSupport; }
			set { _sdCardSupport = value; }
		}


		[Category("Configuration"), PropertyOrder(10),
		DefaultValue(""),
		NotifyParentProperty(true),
		Description("The prefix of the command that will be sent to the device to aquire chart variables.")]
		public string CommandPrefix
		{
			get { return _commandPrefix; }
			set { _commandPrefix = value; }
		}

		[Category("Configuration"), PropertyOrder(20),
		DefaultValue("# 10"),
		NotifyParentProperty(true),
		Description("The suffix of the command that will be sent to the device to aquire chart variables. e.g, use #10 to tell the device to send data every 10 milliseconds.")]
		public string CommandSuffix
		{
			get { return _commandSuffix; }
			set { _commandSuffix = value; }
		}

		/// <summary>
		/// CollectionEditor is named by string, so the attribute needs no reference to
		/// System.Design. Since PowerBoardCaptureCollection derives from
		/// List&lt;PowerBoardCapture&gt;, the items the editor adds are PowerBoardCapture objects.
		/// </summary>
		[Category("Configuration"), PropertyOrder(30),
		NotifyParentProperty(true),
		Description("List of captures that will be displayed in the comboboxes.")
		, Editor("System.ComponentModel.Design.CollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		public PowerBoardCaptureCollection Captures
		{
			get { return _captures; }
			set { _captures = value; }
		}


		[Category("Configuration"), PropertyOrder(32),
		NotifyParentProperty(true),
		Description("Captions for the status flog.")
		, Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		public System.Collections.Specialized.StringCollection StatusFlagCaptions
		{
			get { return _statusFlagCaptions; }
			set { _statusFlagCaptions = value; }
		}

		[Category("Configuration"), PropertyOrder(34),
		NotifyParentProperty(true),
		Description("Captions for the fault flog.")
		, Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		public System.Collections.Specialized.StringCollection FaultFlagCaptions
		{
			get { return _falutFlagCaptions; }
			set { _falutFlagCaptions = value; }
		}

		/// <summary>
		/// Browsable(false) hides this property from the property grid, but it stays a public
		/// read-write property like the others.
		/// </summary>
		[Category("Configuration"), PropertyOrder(35),
		DefaultValue(1),
		Browsable(false),
		NotifyParentProperty(true),
		Description("The maximum number of checkboxes associated with the power board.")]
		public int NumCheckBoxes
		{
			get { return _numCheckBoxes; }
			set { _numCheckBoxes = value; }
		}

		[Category("Configuration"), PropertyOrder(37),
		DefaultValue(false),
		NotifyParentProperty(true),
		Description("Determines whether the update power logic button is enabled or not.")]
		public bool UpdatePowerLogicEnabled
		{
			get { return _updatePowerLogicEnabled; }
			set { _updatePowerLogicEnabled = value; }
		}

		[Category("Configuration"), PropertyOrder(40),
		NotifyParentProperty(true),
		Description("The slider 1 configuration.")]
		public PowerboardSliderConfig Slider1
		{
			get { return _slider1; }
			// A null assignment becomes a new default slider config, so Slider1 always returns an
			// object. Slider2 and Slider3 apply the same rule.
			set
			{
				if (value == null)
					value = new PowerboardSliderConfig();

				_slider1 = value;
			}
		}


		[Category("Configuration"), PropertyOrder(50),
		NotifyParentProperty(true),
		Description("The slider 2 configuration.")]
		public PowerboardSliderConfig Slider2
		{
			get { return _slider2; }
			set
			{
				if (value == null)
					value = new PowerboardSliderConfig();

				_slider2 = value;
			}
		}

		[Category("Configuration"), PropertyOrder(50),
		NotifyParentProperty(true),
		Description("The slider 3 configuration.")]
		public PowerboardSliderConfig Slider3
		{
			get { return _slider3; }
			set
			{
				if (value == null)
					value = new PowerboardSliderConfig();

				_slider3 = value;
			}
		}
	}
}
