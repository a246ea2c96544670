/*
 * Describes a control board's features for a property grid: two flags for the controller-logic and
 * USB firmware update options, counts of digital inputs, digital outputs, analog inputs and pulse
 * inputs, and whether a real-time clock is fitted. Each property only reads or writes its backing
 * field, with no range checks. Negative counts are accepted as given. The PropertySorterExpandable
 * converter shows the object by its type name, and each property carries a PropertyOrder value.
 */
using System;
using System.ComponentModel;

namespace PrilaTro.TreeHelpers
{
	[Serializable]
	[TypeConverter(typeof(PropertySorterExpandable))]
	public class ControlBoardTreeConfig
	{
		#region Private Variables
		/// <summary>
		/// Each field's starting value equals the DefaultValue on its property, so a fresh object
		/// has nothing marked as changed.
		/// </summary>
		private bool _updateLogicEnabled = false;
		private bool _updateThroughUSB = false;
		private int _digitalInputs = 0;
		private int _digitalOutputs = 0;
		private int _analogInputs = 0;
		private int _pulseInputs = 0;
        private bool _realTimeClock = false;
        
        #endregion

        [Category("Configuration"),
		PropertyOrder(10),
		DefaultValue(false),
		NotifyParentProperty(true),
		Description("Determines whether the update controller logic button is enabled or not.")]
		public bool UpdateLogicEnabled
		{
			get { return _updateLogicEnabled; }
			set { _updateLogicEnabled = value; }
		}

		/// <summary>
		/// Order 12 falls between UpdateLogicEnabled (10) and DigitalInputs (20).
		/// </summary>
		[Category("Configuration"), 
		PropertyOrder(12), 
		DefaultValue(false), 
		NotifyParentProperty(true), 
		Description("Determines whether the firmware can be updated through usb.")]
		public bool UpdateThroughUSB
		{
			get { return _updateThroughUSB; }
			set { _updateThroughUSB = value; }
		}

		[Category("Configuration"),
		PropertyOrder(20),
		DefaultValue(0),
		NotifyParentProperty(true),
		Description("Sets the number of digital inputs of the control board.")]
		public int DigitalInputs
		{
			get { return _digitalInputs; }
			set { _digitalInputs = value; }
		}

		[Category("Configuration"),
		PropertyOrder(30),
		DefaultValue(0),
		NotifyParentProperty(true),
		Description("Sets the number of digital outputs of the control board.")]
		public int DigitalOutputs
		{
			get { return _digitalOutputs; }
			set { _digitalOutputs = value; }
		}

		[Category("Configuration"),
		PropertyOrder(40),
		DefaultValue(0),
		NotifyParentProperty(true),
		Description("Sets the number of analog inputs of the control board.")]
		public int AnalogInputs
		{
			get { return _analogInputs; }
			set { _analogInputs = value; }
		}

		[Category("Configuration"),
		PropertyOrder(50),
		DefaultValue(0),
		NotifyParentProperty(true),
		Description("Sets the number of pulse inputs of the control board.")]
		public int PulseInputs
		{
			get { return _pulseInputs; }
			set { _pulseInputs = value; }
		}

        /// <summary>
        /// Order 55 comes after PulseInputs (50).
        /// </summary>
        [Category("Configuration"),
        PropertyOrder(55),
        DefaultValue(false),
        NotifyParentProperty(true),
        Description("Sets whether the control board contains real-time clock or not.")]
        public bool RealTimeClock
        {
            get { return _realTimeClock; }
            set { _realTimeClock = value; }
        }
    }
}
