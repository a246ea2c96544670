namespace PrilaTro.TreeHelpers
{
    using System;
    using System.ComponentModel;

    public class NodeControlConfigConverter : PropertySorter
    {
        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string))
            {
                if (value == null || value is NodeNoConfig)
                    return "<none>";

                return value.GetType().Name;
            }
            else
                return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
