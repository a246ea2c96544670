/*
 * Shows a modal input dialog filled with the prompt, title and default value, and returns what was
 * entered.
 */
using System;
using System.Windows.Forms;

namespace PrilaTro.TreeDesigner.Helpers
{
    public static class Messaging
    {
        public static String InputBox(String prompt, String title = "Input", String defaultValue = "")
        {
            InputBoxDialog dialog;

            dialog = new InputBoxDialog()
            {
                Prompt = prompt,
                Title = title,
                Value = defaultValue
            };

            // Any result other than OK returns null.
            return (dialog.ShowDialog() != DialogResult.OK) ? null : dialog.Value;
        }
    }
}
