/*
 * Orders the properties that a property grid shows for an expandable object, first by each
 * property's PropertyOrder value and then by name. GetProperties pairs every property name with
 * its order and sorts the pairs using PropertyOrderPair.CompareTo. It then has the descriptor
 * collection sort itself by the resulting list of names.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.Reflection;
    using System.Collections;
    using System.ComponentModel;

    public class PropertySorter : ExpandableObjectConverter
    {
        public override bool GetPropertiesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        public override PropertyDescriptorCollection GetProperties(
               ITypeDescriptorContext context, object value, Attribute[] attributes)
        {
            PropertyDescriptorCollection pdc
               = TypeDescriptor.GetProperties(value, attributes);

            ArrayList orderedProperties = new ArrayList();
            foreach (PropertyDescriptor item in pdc)
            {
                Attribute attrib = item.Attributes[typeof(PropertyOrderAttribute)];
                if (attrib != null)
                {
                    PropertyOrderAttribute poa = (PropertyOrderAttribute)attrib;
                    orderedProperties.Add(new PropertyOrderPair(item.Name, poa.Order));
                }
                else
                {
                    // Properties without the attribute get order 0, so they come before any
                    // ordered property that uses a positive value.
                    orderedProperties.Add(new PropertyOrderPair(item.Name, 0));
                }
            }

            // Sorts by order then property name
            orderedProperties.Sort();

            ArrayList propertyNames = new ArrayList();
            foreach (PropertyOrderPair pair in orderedProperties)
            {
                propertyNames.Add(pair.Name);
            }

            // Example for DeviceCommand: CommandText at 10 comes before ArgumentType at 50 and
            // ValueIndex at 60, and two properties with the same order are placed by name.
            return pdc.Sort((string[])propertyNames.ToArray(typeof(string)));
        }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public class PropertyOrderAttribute : Attribute
    {
        private int _order;

        public PropertyOrderAttribute(int order)
        {
            _order = order;
        }

        public int Order
        {
            get
            {
                return _order;
            }
        }
    }

    public class PropertyOrderPair : IComparable
    {
        private int _order;
        private string _name;

        public string Name
        {
            get
            {
                return _name;
            }
        }

        public PropertyOrderPair(string name, int order)
        {
            _order = order;
            _name = name;
        }

        /// <summary>
        /// A lower order sorts first; on equal orders, String.Compare on the names breaks the tie.
        /// The argument must be another PropertyOrderPair.
        /// </summary>
        public int CompareTo(object obj)
        {
            int objOrder = ((PropertyOrderPair)obj)._order;

            if (objOrder == _order)
            {
                string objName = ((PropertyOrderPair)obj)._name;
                return String.Compare(_name, objName);
            }
            else if (objOrder > _order)
            {
                return -1;
            }
            else
                return 1;
        }
    }
}
