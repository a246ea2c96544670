/*
 * Describes a pinout form for a property grid: a form title and five pinout slots. Each slot is a
 * PinoutConfig holding a title, an image and a list of detail lines. On a form, IsPinoutSet is
 * true once any slot has at least one detail line; a title or image alone does not count. Slots 3
 * to 5 rebuild themselves when read as null. Slots 1 and 2 return whatever was last assigned to
 * them.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms.Design;

namespace PrilaTro.TreeHelpers
{
	#region PinoutFormConfig
	[Serializable]
	[TypeConverter(typeof(PropertySorterExpandable))]
	public class PinoutFormConfig
	{
		/// <summary>
		/// Matches the DefaultValue on FormTitle, so an untouched title reports as default.
		/// </summary>
		private string _formTitle = "Pinout Form";
		private PinoutConfig _pinout1 = new PinoutConfig();
		private PinoutConfig _pinout2 = new PinoutConfig();
		private PinoutConfig _pinout3 = new PinoutConfig();
		private PinoutConfig _pinout4 = new PinoutConfig();
		private PinoutConfig _pinout5 = new PinoutConfig();

        [Category("Configuration"), PropertyOrder(10),
        DefaultValue("Pinout Form"),
        Description("Determines the pinout form title.")]
        public string FormTitle
        {
            get { return _formTitle; }
            set { _formTitle = value; }
        }

        [Category("Configuration"), PropertyOrder(20)
        , NotifyParentProperty(true),
        Description("Determines the first pinout configuration.")]
        public PinoutConfig Pinout1
        {
            get { return _pinout1; }
            set { _pinout1 = value; }
        }

        [Category("Configuration"), PropertyOrder(30)
        , NotifyParentProperty(true),
        Description("Determines the second pinout configuration.")]
        public PinoutConfig Pinout2
        {
            get { return _pinout2; }
            set { _pinout2 = value; }
        }

        [Category("Configuration"), PropertyOrder(40)
        , NotifyParentProperty(true),
        Description("Determines the second pinout configuration.")]
        public PinoutConfig Pinout3
        {
            // A null slot is replaced by an empty PinoutConfig on first read, so callers such as
            // IsPinoutSet always get an object from this property.
            get
            {
                if (_pinout3 == null)
                    _pinout3 = new PinoutConfig();
                return _pinout3;
            }
            set { _pinout3 = value; }
        }

        [Category("Configuration"), PropertyOrder(50)
        , NotifyParentProperty(true),
        Description("Determines the second pinout configuration.")]
        public PinoutConfig Pinout4
        {
            get
            {
                if (_pinout4 == null)
                    _pinout4 = new PinoutConfig();
                return _pinout4;
            }
            set { _pinout4 = value; }
        }

        [Category("Configuration"), PropertyOrder(60)
        , NotifyParentProperty(true),
        Description("Determines the second pinout configuration.")]
        public PinoutConfig Pinout5
        {
            get
            {
                if (_pinout5 == null)
                    _pinout5 = new PinoutConfig();

                return _pinout5;
            }
            set { _pinout5 = value; }
        }

		public bool IsPinoutSet
		{
			get
			{
				// Reads each slot through its property, so slots 3 to 5 get created here if they
				// are null; slots 1 and 2 must be non-null. Evaluation stops at the first slot
				// that reports true.
				return ((Pinout1.IsPinoutSet) || (Pinout2.IsPinoutSet) || (Pinout3.IsPinoutSet) || (Pinout4.IsPinoutSet) || (Pinout5.IsPinoutSet));
			}
		}
    }
	#endregion

	#region PinoutConfig
	[Serializable]
	[TypeConverter(typeof(PropertySorterExpandable))]
	public class PinoutConfig
	{
		private string _title = "";
		private Image _image;
		/// <summary>
		/// Starts as an empty collection, so a new PinoutConfig reports IsPinoutSet as false until
		/// a detail line is added.
		/// </summary>
		System.Collections.Specialized.StringCollection _details = new System.Collections.Specialized.StringCollection();

        [Category("Configuration"), PropertyOrder(10),
        DefaultValue(""),
        NotifyParentProperty(true),
        Description("Determines the pinout title, eg. 25 Pins.")]
        public string Title
        {
            get { return _title; }
            set { _title = value; }
        }

        [Category("Configuration"), PropertyOrder(20)
        , NotifyParentProperty(true),
        Description("Select pinout image.")]
        public Image Image
        {
            get { return _image; }
            set { _image = value; }
        }

        /// <summary>
        /// Naming the editor by its assembly-qualified string lets the attribute compile without a
        /// reference to System.Design; the type is resolved only when a designer asks for it.
        /// </summary>
        [Category("Configuration"), PropertyOrder(30),
        NotifyParentProperty(true),
        Description("Determines the pinout details.")
        , Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
        public System.Collections.Specialized.StringCollection Details
        {
            get { return _details; }
            set { _details = value; }
        }

		public bool IsPinoutSet
		{
			get
			{
				// Both a null collection and an empty one count as unset. For example, Title "25
				// Pins" with an image but no details gives false, and a single detail line gives
				// true.
				return ((Details != null) && (Details.Count > 0));
			}
		}
	}
	#endregion
}
