using System;
using System.Collections.Generic;
using System.Globalization;
using System.Text;
using System.Windows.Forms;

namespace Lifespan.Core
{
    /// <summary>
    /// The form validator the edit dialogs register their boxes with: a box added with a name must
    /// hold a value of its input type; a maximum length, where given, caps the text; a disabled box is
    /// not checked. ValidateControls
    /// names every failing box in one message and focuses the first.
    /// </summary>
    public class Validator
    {
        public enum InputType
        {
            FreeText,
            Numeric,
            PositiveInteger
        }

        private class Rule
        {
            public Control Control;
            public InputType Type;
            public string Name;
            public int MaxLength;
        }

        private List<Rule> rules = new List<Rule>();

        public void Add(Control control, InputType type, string name)
        {
            Add(control, type, name, 0);
        }

        public void Add(Control control, InputType type, string name, int maxLength)
        {
            Rule rule = new Rule();
            rule.Control = control;
            rule.Type = type;
            rule.Name = name;
            rule.MaxLength = maxLength;
            rules.Add(rule);
        }

        /// <summary>A length cap only: the box may stay empty.</summary>
        public void Add(Control control, int maxLength)
        {
            Add(control, InputType.FreeText, null, maxLength);
        }

        public bool ValidateString(InputType type, string value)
        {
            switch (type)
            {
                case InputType.Numeric:
                    double number;
                    return double.TryParse(value, NumberStyles.Any, CultureInfo.CurrentCulture, out number);
                case InputType.PositiveInteger:
                    uint whole;
                    return uint.TryParse(value, NumberStyles.None, CultureInfo.CurrentCulture, out whole);
                default:
                    return true;
            }
        }

        public bool ValidateControls()
        {
            StringBuilder message = new StringBuilder();
            Control first = null;
            foreach (Rule rule in rules)
            {
                if (!rule.Control.Enabled)
                    continue; // a locked box (e.g. a priority under N\A) cannot be filled in
                string text = rule.Control.Text ?? "";
                string problem = null;
                if (rule.MaxLength > 0 && text.Length > rule.MaxLength)
                    problem = "at most " + rule.MaxLength + " characters";
                else if (rule.Name != null && text.Trim().Length == 0)
                    problem = "required";
                else if (rule.Name != null && !ValidateString(rule.Type, text.Trim()))
                    problem = rule.Type == InputType.Numeric ? "a number" : "a whole number";
                if (problem == null)
                    continue;
                message.AppendLine((rule.Name ?? rule.Control.Name) + ": " + problem);
                if (first == null)
                    first = rule.Control;
            }
            if (first == null)
                return true;
            MessageBox.Show(message.ToString(), "Please check the following", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            first.Focus();
            return false;
        }
    }
}
