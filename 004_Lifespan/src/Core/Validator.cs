using System;
using System.Collections.Generic;
using System.Text;
using System.Windows.Forms;
using Lifespan.Common.Validation;

namespace Lifespan.Core
{
    /// <summary>
    /// Checks the text of the controls a form registers before it saves: the kind of value and
    /// the maximum length, by the rules of Lifespan.Common.Validation. An empty control passes.
    /// The failures are listed in one message and the first failing control gets the focus.
    /// </summary>
    public class Validator
    {
        public enum InputType
        {
            Alphanumeric,
            EmailAddress,
            Integer,
            PositiveInteger,
            Numeric,
            Date,
            Boolean,
            FreeText
        }

        private class Entry
        {
            public Control Control;
            public InputType InputType;
            public string Description;
            public int MaximumLength;
        }

        private readonly List<Entry> entries = new List<Entry>();

        private static ValidationRule Rule(string value, InputType inputType, string description, int maximumLength)
        {
            return new ValidationRule(value, false, (Lifespan.Common.InputType)Enum.Parse(typeof(Lifespan.Common.InputType), inputType.ToString()), description, maximumLength);
        }

        public void Add(Control control, InputType inputType, string description)
        {
            Add(control, inputType, description, int.MaxValue);
        }

        public void Add(Control control, InputType inputType, string description, int maximumLength)
        {
            entries.Add(new Entry { Control = control, InputType = inputType, Description = description, MaximumLength = maximumLength });
        }

        public void Add(Control control, int maximumLength)
        {
            Add(control, InputType.FreeText, control.Name, maximumLength);
        }

        public static bool ValidateString(InputType inputType, string value)
        {
            return Rule(value, inputType, string.Empty, int.MaxValue).IsValid();
        }

        public bool ValidateControls()
        {
            StringBuilder message = new StringBuilder();
            Control first = null;
            foreach (Entry entry in entries)
            {
                if (Rule(entry.Control.Text, entry.InputType, entry.Description, entry.MaximumLength).IsValid()) continue;
                message.AppendLine("Invalid " + entry.Description + " (should be " + entry.InputType
                    + (entry.MaximumLength == int.MaxValue ? string.Empty : " with a maximum length of " + entry.MaximumLength) + ")");
                if (first == null) first = entry.Control;
            }
            if (first == null) return true;
            MessageBox.Show(message.ToString(), "Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            first.Focus();
            return false;
        }
    }
}
