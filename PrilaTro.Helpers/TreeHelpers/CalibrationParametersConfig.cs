/*
 * Holds calibration settings for a property grid: a count of amps and one max PWM and R-Load pair
 * for each of four amps. Each property only stores and returns its backing field, with no checks.
 * PropertyOrder values rise from 10 to 90, putting each amp's PWM value right before its load
 * value. NumAmps is not tied to how many pairs exist, so all four pairs are present whatever its
 * value.
 */
using System;
using System.ComponentModel;

namespace PrilaTro.TreeHelpers
{
	[Serializable]
	[TypeConverter(typeof(PropertySorterExpandable))]
	public class CalibrationParametersConfig
	{
		/// <summary>
		/// Every field starts at zero, which matches its DefaultValue attribute, so a new instance
		/// reports no property as changed from its default.
		/// </summary>
		private int _numAmps = 0;
		private double _maxPWM1 = 0;
		private double _rLoad1 = 0;
		private double _maxPWM2 = 0;
		private double _rLoad2 = 0;
		private double _maxPWM3 = 0;
		private double _rLoad3 = 0;
		private double _maxPWM4 = 0;
		private double _rLoad4 = 0;

		[Category("Configuration"), PropertyOrder(10),
		DefaultValue(0),
		NotifyParentProperty(true),
		Description("Set the number of amps.")]		
		public int NumAmps
		{
			get { return _numAmps; }
			set { _numAmps = value; }
		}

		/// <summary>
		/// The default is written as 0d so that the boxed default is a double and compares equal to
		/// the double property; a plain 0 would box as an int and never match.
		/// </summary>
		[Category("Configuration"), PropertyOrder(20),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set max PWM for amps 1.")]
		public double MaxPWM1
		{
			get { return _maxPWM1; }
			set { _maxPWM1 = value; }
		}

		[Category("Configuration"), PropertyOrder(30),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set R-Load for amps 1.")]
		public double RLoad1
		{
			get { return _rLoad1; }
			set { _rLoad1 = value; }
		}

		[Category("Configuration"), PropertyOrder(40),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set max PWM for amps 2.")]
		public double MaxPWM2
		{
			get { return _maxPWM2; }
			set { _maxPWM2 = value; }
		}

		[Category("Configuration"), PropertyOrder(50),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set R-Load for amps 2.")]
		public double RLoad2
		{
			get { return _rLoad2; }
			set { _rLoad2 = value; }
		}

		[Category("Configuration"), PropertyOrder(60),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set max PWM for amps 3.")]
		public double MaxPWM3
		{
			get { return _maxPWM3; }
			set { _maxPWM3 = value; }
		}

		[Category("Configuration"), PropertyOrder(70),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set R-Load for amps 3.")]
		public double RLoad3
		{
			get { return _rLoad3; }
			set { _rLoad3 = value; }
		}

		[Category("Configuration"), PropertyOrder(80),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set max PWM for amps 4.")]
		public double MaxPWM4
		{
			get { return _maxPWM4; }
			set { _maxPWM4 = value; }
		}

		[Category("Configuration"), PropertyOrder(90),
		DefaultValue(0d),
		NotifyParentProperty(true),
		Description("Set R-Load for amps 4.")]
		public double RLoad4
		{
			get { return _rLoad4; }
			set { _rLoad4 = value; }
		}
	}
}
