/*
 * Configures a drop-down node control whose items come from a fixed list chosen by LookupType or
 * from the user-edited LookupItems collection. The numeric range is pinned to the full int range
 * and hidden from the grid, so the inherited Default check never rejects a value. CopyTo extends
 * the base copy with the lookup settings when the destination is also a combo box config.
 */
namespace PrilaTro.TreeHelpers
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Collections.Specialized;
    using System.Drawing.Design;

    [Serializable]
    public class NodeComboBoxConfig : NodeControlConfig
    {
        [Browsable(false)]
        public override int Minimum
        {
            // Always reports the full int range whatever value is stored, so
            // NodeControlConfig.Default, which validates against the virtual Minimum and Maximum,
            // accepts any value. The setter still passes through to the base checks.
            get
            {
                return int.MinValue;
            }
            set
            {
                base.Minimum = value;
            }
        }

        [Browsable(false)]
        public override int Maximum
        {
            get
            {
                return int.MaxValue;
            }
            set
            {
                base.Maximum = value;
            }
        }

        /// <summary>
        /// Hidden from the grid only; its behaviour is the base multiplier's.
        /// </summary>
        [Browsable(false)]
        public override int UserMultiplier
        {
            get
            {
                return base.UserMultiplier;
            }
            set
            {
                base.UserMultiplier = value;
            }
        }
        LookupType _lookupType = LookupType.Custom;

        [Category("Additional Information")]
        [PropertyOrder(50)]
        [DefaultValue(LookupType.Custom)]
        [Description("Select one of predefined lists to be displayed in the drop down list.")]
        public virtual LookupType LookupType
        {
            get
            {
                return _lookupType;
            }
            set
            {
                _lookupType = value;
            }
        }

        [Category("Additional Information")]
        [PropertyOrder(55)]
        [DefaultValue(null)]
        [Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor))]
        [ReadOnly(true)]
        [Browsable(false)]
        [Description("Predefined list of items to be displayed in the drop down list.")]
        public virtual StringCollection PredefinedItems
        {
            get
            {
                // A new collection is built on every read, so changes made to the returned
                // collection are not kept. For Custom, or for a type missing from Lookups, it
                // comes back empty.
                StringCollection items = new StringCollection();
                if (NodeConfigHelper.Lookups.ContainsKey(this.LookupType))
                {
                    items.AddRange(NodeConfigHelper.Lookups[this.LookupType]);
                }
                return items;
            }
        }


        StringCollection _lookupItems = new StringCollection();

        [Category("Additional Information")]
        [PropertyOrder(70)]
        [Editor("System.Windows.Forms.Design.ListControlStringCollectionEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(UITypeEditor))]
        [Description("Collection of items to be displayed in the drop down list in case of using custom in the lookup type.")]
        public virtual StringCollection LookupItems
        {
            get
            {
                return _lookupItems;
            }
            set
            {
                _lookupItems = value;
            }
        }

        public override NodeControlConfig CopyTo(NodeControlConfig dest)
        {
            // When dest is another combo box config, the lookup type and items are copied as well;
            // otherwise only the shared base fields are copied.
            if (dest is NodeComboBoxConfig)
            {
                var newConfig = (NodeComboBoxConfig)base.CopyTo(dest);
                newConfig._lookupType = this._lookupType;
                // Items are copied one by one into the destination's own collection instead of
                // sharing the reference, so later edits on either side do not affect the other.
                newConfig._lookupItems.Clear();
                foreach (var item in this._lookupItems)
                {
                    newConfig._lookupItems.Add(item);
                }
                return newConfig;
            }
            
            return base.CopyTo(dest);
        }
    }
}
