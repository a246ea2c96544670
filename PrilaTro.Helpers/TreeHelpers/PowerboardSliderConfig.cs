/*
 * Stores one power-board slider's Enabled flag and range for a property grid, in PropertyOrder
 * order. Each DefaultValue matches its field's initial value, so the grid bolds only changed
 * settings and Reset restores the initial ones.
 */
using System;
using System.ComponentModel;

namespace PrilaTro.TreeHelpers
{
	/// <summary>
	/// One motor slider of the power board: whether it is shown, and its range.
	/// </summary>
	[Serializable]
	[TypeConverter(typeof(PropertySorterExpandable))]
	public class PowerboardSliderConfig
	{
		private bool _enabled = true;
		private int _minimum = -1000;
		private int _maximum = 1000;

		/// <summary>
		/// NotifyParentProperty lets an edit here refresh the expanded parent entry's shown value.
		/// </summary>
		[Category("Configuration"), PropertyOrder(10),
		DefaultValue(true),
		NotifyParentProperty(true),
		Description("Determines whether the slider is enabled.")]
		public bool Enabled
		{
			get { return _enabled; }
			set { _enabled = value; }
		}

		[Category("Configuration"), PropertyOrder(20),
		DefaultValue(-1000),
		NotifyParentProperty(true),
		Description("The slider minimum.")]
		public int Minimum
		{
			get { return _minimum; }
			set { _minimum = value; }
		}

		[Category("Configuration"), PropertyOrder(30),
		DefaultValue(1000),
		NotifyParentProperty(true),
		Description("The slider maximum.")]
		public int Maximum
		{
			get { return _maximum; }
			set { _maximum = value; }
		}
	}
}
