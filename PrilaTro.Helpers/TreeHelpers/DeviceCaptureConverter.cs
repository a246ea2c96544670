using System;
using System.ComponentModel;
using System.Globalization;

namespace PrilaTro.TreeHelpers
{
	public class DeviceCaptureConverter : PropertySorter
	{
		public override object ConvertTo(
			ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if(destinationType == typeof(string))
			{
				if((value == null) || (value is NodeNoConfig))
					return "<none>";

                // The null check above runs first, so the cast here always yields an object.
                if (value is PowerBoardCapture)
                    return (value as PowerBoardCapture).Caption;

                return value.GetType().Name;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}		
	}
}
