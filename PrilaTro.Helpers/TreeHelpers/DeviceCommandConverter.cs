/*
 * Lets a property grid show a DeviceCommand as one line of text, while PropertySorter still
 * expands it into sorted sub-properties.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.ComponentModel;

    public class DeviceCommandConverter : PropertySorter
    {
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
        {
            return destinationType == typeof(string);
        }

        public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string))
            {
                var command = value as DeviceCommand;
                // A null value and a blank command both display as "<None>"; otherwise the
                // upper-cased command text is shown.
                if(command == null || string.IsNullOrEmpty(command.CommandText))
                    return "<None>";

                return (command).CommandText;
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }
}
