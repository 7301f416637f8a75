/*
 * Checks the text in a TextBox or ComboBox keystroke by keystroke and blocks keys that would make
 * that text invalid. The constructor hooks the control's KeyPress event. On each key press the
 * handler builds the text as it would be after the key and tests it with IsValid. If the text
 * fails, the handler marks the key handled so the control never receives it, and it shows a
 * warning balloon on text boxes. The patterns accept partial input such as "-", so a value can be
 * typed one character at a time. Email, date and boolean rules are skipped while typing.
 */
using System;
using System.Windows.Forms;
using System.Text.RegularExpressions;
using BalloonTip;

namespace Lifespan.Common.Forms
{
    public class RealTimeValidationRule
    {
        /// <summary>
        /// Set once in the constructor; the key handler and the text reconstruction read it on
        /// every key press.
        /// </summary>
        private Control ControlToValidate;
        public string HumanDescription;
        public InputType InputType;
        public int MaximumLength = 0;

        public RealTimeValidationRule(Control controlToValidate, InputType inputType, string humanDescription, int maximumLength)
        {
            this.ControlToValidate = controlToValidate;
            this.HumanDescription = humanDescription;
            this.InputType = inputType;
            this.MaximumLength = maximumLength;
            // Through this event the control keeps a reference to the rule, so the rule stays
            // alive as long as the control does.
            this.ControlToValidate.KeyPress += new KeyPressEventHandler(ControlToValidate_KeyPress);
        }

        /// <summary>
        /// Returns a value indicating whether the passed value would be valid for this rule
        /// </summary>
        /// <param name="value"></param>
        /// <returns></returns>
        public bool IsValid(string value)
        {
            // Length is checked before the pattern, so a MaximumLength of 0 rejects any non-empty
            // text. With MaximumLength 3, typing a fourth character is blocked.
            if (value.Length > MaximumLength)
            {
                return false;
            }

            DateTime d = new DateTime();
            switch (InputType)
            {
                case InputType.Alphanumeric:
                    return Regex.IsMatch(value, "^[a-zA-Z0-9]*$");
                case InputType.EmailAddress:
                    return Regex.IsMatch(value, @"\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*");
                case InputType.Integer:
                    // Accepts "" and a lone "-" so that a negative number can be started; "-12"
                    // passes, but "1-2" does not.
                    return Regex.IsMatch(value, "^-?(\\d+)?$");
                case InputType.PositiveInteger:
                    return Regex.IsMatch(value, "^(\\d+)?$");
                case InputType.Numeric:
                    // Allows incomplete numbers while typing: "-", "12." and "12.5" pass, but ".5"
                    // does not, because digits must come before the point.
                    return Regex.IsMatch(value, @"^-?(\d+(\.\d*)?)?$");
                case InputType.Date:
                    // Parsed with the current culture. The key handler returns early for date
                    // rules, so this case is reached only through a direct call.
                    return DateTime.TryParse(value, out d);
                case InputType.Boolean:
                    return value.ToLower() == "true" || value.ToLower() == "false";
                case InputType.FreeText:
                    return true;
                default:
                    throw new Exception("Unsupported validator inputtype");
            }
        }

        public string HumanRuleDescription()
        {
            // For example, an Integer rule with maximum 5 gives "Whole Number with a maximum
            // length of 5".
            return HumanInputType() + " with a maximum length of " + MaximumLength;
        }

        private string HumanInputType()
        {
            switch (InputType)
            {
                case InputType.Alphanumeric:
                    return "Alphanumeric";
                case InputType.EmailAddress:
                    return "Email Address";
                case InputType.Integer:
                    return "Whole Number";
                case InputType.PositiveInteger:
                    return "Whole Number Greater than Zero";
                case InputType.Numeric:
                    return "Number";
                case InputType.Date:
                    return "Date in the format dd/mm/yyyy";
                case InputType.Boolean:
                    return "True or False";
                case InputType.FreeText:
                    return "Text";
                default:
                    throw new Exception("Unsupported validator inputtype");
            }
        }

        private void ControlToValidate_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Email addresses, dates and true/false values are only valid once complete, so they
            // cannot be checked keystroke by keystroke.
            if (this.InputType == InputType.EmailAddress || this.InputType == InputType.Date || this.InputType == InputType.Boolean)
            {
                return;
            }
            
            if (ValidationTypeSupported())
            {
                string value = GetTextForAfterKeyPressed(e.KeyChar);
                if (ControlToValidate is ComboBox)
                {
                    ComboBox cbo = (ComboBox)ControlToValidate;
                    if (cbo.DropDownStyle == ComboBoxStyle.DropDownList && cbo.SelectedIndex >= 0)
                    {
                        //As character would have no affect on selected value it can be safely ignored
                        return;
                    }
                }
                bool isValid = IsValid(value);
                if (!isValid)
                {
                    // The balloon appears only on text boxes and only when the rejected text is
                    // non-empty; the key is blocked either way.
                    if ((ControlToValidate is TextBox) && !string.IsNullOrEmpty(value))
                    {
                        //Display a balloon tip
                        EditBalloon balloon = new EditBalloon();
                        balloon.Title = HumanDescription;
                        balloon.TitleIcon = TooltipIcon.Warning;
                        balloon.Text = this.HumanRuleDescription();
                        balloon.Parent = ControlToValidate;
                        try
                        {
                            balloon.Show();
                        }
                        catch { } //Pretend nothing is wrong - only for display purposes. If the user ignores it, the form can be submitted with backend validation still taking effect.
                    }
                }
                // Setting Handled to true stops the character from reaching the control, so the
                // text stays as it was before the key.
                e.Handled = !isValid;
            }
            else
            {
                // Any control other than a TextBox or ComboBox has every key suppressed.
                e.Handled = true;
            }
        }

        /// <summary>
        /// Returns a value indicating whether this control type can be
        /// validated by this rule
        /// </summary>
        /// <returns></returns>
        private bool ValidationTypeSupported()
        {
            return ControlToValidate is TextBox || ControlToValidate is ComboBox;
        }

        /// <summary>
        /// Returns the string value for the currently focused text control after the 
        /// passed character is pressed.
        /// </summary>
        /// <returns></returns>
        private string GetTextForAfterKeyPressed(char character)
        {
            string beforeText;
            int selectionStart, selectionLength;
            if (ControlToValidate is TextBox)
            {
                TextBox txt = (TextBox)ControlToValidate;
                beforeText = txt.Text;
                selectionStart = txt.SelectionStart;
                selectionLength = txt.SelectionLength;
            }
            else if (ControlToValidate is ComboBox)
            {
                ComboBox cbo = (ComboBox)ControlToValidate;
                beforeText = cbo.Text;
                selectionStart = cbo.SelectionStart;
                selectionLength = cbo.SelectionLength;
            }
            else
            {
                throw new Exception("Control " + ControlToValidate.GetType().ToString() + " not supported for validation");
            }

            string leftText,rightText;
            // The typed character replaces the selection. For example, text "1234" with
            // SelectionStart 1 and SelectionLength 2 gives left "1" and right "4", so typing '9'
            // gives "194". With no selection and the caret at 2, '9' gives "12934".
            if (selectionLength > 0)
            {
                leftText = beforeText.Substring(0, selectionStart);
                rightText = beforeText.Substring(selectionStart + selectionLength, beforeText.Length - selectionLength - selectionStart);
            }
            else
            {
                leftText = beforeText.Substring(0, selectionStart);
                rightText = beforeText.Substring(selectionStart, beforeText.Length - selectionStart);
            }
            // Backspace (char 8) gives the text with the selection removed; with nothing selected,
            // that is the current text unchanged.
            if (character == (int)Keys.Back)
            {
                return leftText + rightText;
            }
            else
            {
                return leftText + character.ToString() + rightText;
            }
        }

        /// <summary>
        /// Removing a new delegate instance works because two delegates for the same method on the
        /// same object compare equal.
        /// </summary>
        ~RealTimeValidationRule()
        {
            ControlToValidate.KeyPress -= new KeyPressEventHandler(ControlToValidate_KeyPress);
        }
    }
}
