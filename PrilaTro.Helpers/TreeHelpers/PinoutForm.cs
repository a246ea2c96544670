/*
 * Form that shows pin labels grouped by key and replaces their text with user aliases. AddLabel
 * registers the labels, which start gray. SetAliases then maps each key to an alias name under the
 * tree name, and UpdateLabels writes any non-blank alias, turning those labels black.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace PrilaTro.TreeHelpers
{
    public partial class PinoutForm : Form
    {
        public PinoutForm()
        {
            InitializeComponent();
        }

        Dictionary<string, List<Label>> dictLabels = new Dictionary<string, List<Label>>();
        public void AddLabel(string key, Label lbl)
        {
            // Keys equal to reserved in any letter case are never registered, so they never get an
            // alias.
            if (key.Equals("reserved", StringComparison.CurrentCultureIgnoreCase))
                return;
            lbl.ForeColor = Color.Gray;
            if (!dictLabels.ContainsKey(key))
                dictLabels[key] = new List<Label>();
            dictLabels[key].Add(lbl);
        }

        protected void UpdateLabels(string treeName, System.Collections.Specialized.StringDictionary aliases, string originalKey, string lblKey)
        {
            string aliasKey = string.Format("{0}/{1}", treeName, lblKey);
            if (aliases.ContainsKey(aliasKey) && aliases[aliasKey].Trim() != "")
            {
                foreach (Label lbl in dictLabels[originalKey])
                {
                    lbl.ForeColor = Color.Black;
                    lbl.Text = aliases[aliasKey];
                }
            }
        }

        public void SetAliases(string treeName, System.Collections.Specialized.StringDictionary aliases)
        {
            foreach (string key in dictLabels.Keys)
            {
                string lblKey = key.ToUpper();
                // The prefix test uses the original key's case: ANA3 looks up treeName/AIN3, while
                // ana3 stays ANA3.
                if(key.StartsWith("ANA")) lblKey = lblKey.Replace("ANA", "AIN");
                if (key.StartsWith("RC")) lblKey = lblKey.Replace("RC", "PIN");
                UpdateLabels(treeName, aliases, key, lblKey);
            }
        }
    }
}
