namespace PrilaTro.TreeHelpers
{
	using System;
	using System.ComponentModel;
	using System.Globalization;

	public class PropertySorterExpandable: PropertySorter
	{
    	public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
			if (destinationType == typeof(string))
			{
				if ((value == null) || (value is NodeNoConfig))
					return "<none>";
				return value.GetType().Name;
			}
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}
}
