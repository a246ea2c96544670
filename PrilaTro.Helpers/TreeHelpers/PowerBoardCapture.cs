/*
 * Defines one value read from a power board and how it is shown. It holds a caption, a query
 * string and an index, plus a bit mask and a shift that pull the value out of the raw reading. It
 * also holds a multiplier and offset for the chart and a multiplier for the text box. Key joins
 * only the query, index, mask and shift, so two captures that read the same raw bits get the same
 * key whatever their caption or scaling. DeviceCaptureConverter shows the capture by its caption
 * in a grid. PowerBoardCaptureCollection is a list of these captures.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace PrilaTro.TreeHelpers
{
	[Serializable]
	[TypeConverter(typeof(DeviceCaptureConverter))]
	public class PowerBoardCapture
	{
			
		private string _caption = "Capture";
		private string _queryString = "";
		private int _index = 1;

        [Category("Configuration"), PropertyOrder(10),
        DefaultValue("Capture"),
        NotifyParentProperty(true),
        Description("The text that will be displayed in the chart comboboxes.")]
        public string Caption
        {
            get { return _caption; }
            set { _caption = value; }
        }

        [Category("Configuration"), PropertyOrder(20),
        DefaultValue("Caption"),
        NotifyParentProperty(true),
        Description("The command invoked to aquired the capture value.")]
        public string QueryString
        {
            get { return _queryString; }
            set { _queryString = value; }
        }

        [Category("Configuration"), PropertyOrder(30),
        DefaultValue(1),
        NotifyParentProperty(true),
        Description("The index of the capture variable.")]
        public int Index
        {
            get { return _index; }
            set { _index = value; }
        }

		/// <summary>
		/// The type-and-string form of DefaultValue converts "0" to a UInt32, so the default
		/// compares equal to this uint property.
		/// </summary>
		[Category("Configuration"), PropertyOrder(40),
		 DefaultValue(typeof(UInt32), "0"), NotifyParentProperty(true), 
		Description("Mask used anded with the query value to get actual value. 0 for no masking.")]
		public UInt32 ValueMask { get; set; } = 0;

		[Category("Configuration"), PropertyOrder(50),
		 DefaultValue(0), NotifyParentProperty(true), 
		Description("Right shift amount to apply to value after masking, negative for left shifting.")]
		public int ValueShift { get; set; } = 0;

        private double _chartMultiplier = 1;
		[Category("Configuration"), PropertyOrder(60),
        DefaultValue(1.0),
        NotifyParentProperty(true),
        Description("The chart multiplier.")]
		public double ChartMultiplier
		{
			get { return _chartMultiplier; }
			set { _chartMultiplier = value; }
		}

		[Category("Configuration"), PropertyOrder(70),
		 DefaultValue(0), NotifyParentProperty(true), 
		Description("Offset value added to chart value.")]
		public double ChartOffset { get; set; } = 0;

        private double _textboxMultiplier = 1;
        [Category("Configuration"), PropertyOrder(80),
        DefaultValue(1.0),
        NotifyParentProperty(true),
        Description("The text box multiplier.")]
		public double TextBoxMultiplier
        {
            get { return _textboxMultiplier; }
            set { _textboxMultiplier = value; }
        }

		public string Key
		{
			get
			{
				// QueryString must be non-null, and it is upper-cased, so query case does not
				// change the key. For example, query "rv", index 2, mask 255 and shift 4 give
				// "RV|2|255|4".
				return string.Format("{0}|{1}|{2}|{3}"
					, QueryString.ToUpper(), Index, ValueMask, ValueShift);
			}
		}

		/// <summary>
		/// Extra tag used for storing stuff.
		/// </summary>
		public object Tag { get; set; }

        /// <summary>
        /// A public parameterless constructor is what XmlSerializer and the designer's collection
        /// editor need to create instances.
        /// </summary>
        public PowerBoardCapture() { }
		
		public PowerBoardCapture(string caption)
        {
            Caption = caption;
        }
	}

	/// <summary>
	/// A plain list of captures; its Add and AddRange hide the List methods with the same
	/// signatures and forward to them unchanged.
	/// </summary>
	[Serializable]
	public class PowerBoardCaptureCollection: List<PowerBoardCapture>
	{
		public void Add(PowerBoardCapture item)
		{
			base.Add(item);
		}

		public void AddRange(IEnumerable<PowerBoardCapture> collection)
		{
			base.AddRange(collection);
		}
	}
}
