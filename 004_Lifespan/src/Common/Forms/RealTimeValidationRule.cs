/*
 * Filters keystrokes in a TextBox or ComboBox against one input rule. The constructor stores the
 * rule and subscribes to the control's KeyPress event. On each key, the handler builds the text as
 * it would read after the key, checks it with IsValid, and sets Handled to drop keys that would
 * make it invalid. For a TextBox, a rejected non-empty result also shows a warning balloon titled
 * with HumanDescription and worded by HumanRuleDescription. The finalizer removes the handler.
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;


namespace Lifespan.Common.Forms
{
    public class RealTimeValidationRule {
        /// <summary>
        /// This must be non-null at construction, because the constructor subscribes to its
        /// KeyPress event. Controls that are neither TextBox nor ComboBox have every key dropped,
        /// except for the EmailAddress, Date and Boolean types.
        /// </summary>
        private Control ControlToValidate;
        public string HumanDescription;
        public InputType InputType;
        /// <summary>
        /// IsValid checks this first, so text longer than the maximum fails for every input type,
        /// FreeText included.
        /// </summary>
        public int MaximumLength;

        public RealTimeValidationRule(Control controlToValidate, InputType inputType, string humanDescription, int maximumLength) {
            this.ControlToValidate = controlToValidate;
            this.HumanDescription = humanDescription;
            this.InputType = inputType;
            this.MaximumLength = maximumLength;

            this.ControlToValidate.KeyPress += new System.Windows.Forms.KeyPressEventHandler(ControlToValidate_KeyPress);
        }

        //--------------------------------------------------------------------------------
        // Methods
        //--------------------------------------------------------------------------------
        public bool IsValid(string value) {
            // The value must be non-null, since Length is read before any type check.
            if (value.Length > this.MaximumLength) return false;

            DateTime DateTempResult = new DateTime();
            switch (this.InputType) {
                case InputType.Alphanumeric:
                    // Only ASCII letters and digits pass, and the empty string matches.
                    return System.Text.RegularExpressions.Regex.IsMatch(value, @"^[a-zA-Z0-9]*$");

                case InputType.EmailAddress:
                    // This pattern has no anchors, so the match may sit anywhere in the value.
                    return System.Text.RegularExpressions.Regex.IsMatch(value, @"\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*");

                case InputType.Integer:
                    // The digits are optional, so an empty string and a lone "-" both pass as
                    // partial text while keys are typed.
                    return System.Text.RegularExpressions.Regex.IsMatch(value, @"^-?(\d+)?$");

                case InputType.PositiveInteger:
                    return System.Text.RegularExpressions.Regex.IsMatch(value, @"^(\d+)?$");

                case InputType.Numeric:
                    // Partial forms such as "-", "12." and the empty string pass, while a leading
                    // dot as in ".5" fails.
                    return System.Text.RegularExpressions.Regex.IsMatch(value, @"^-?(\d+(\.\d*)?)?$");

                case InputType.Date:
                    // Parsing follows the current culture's date formats, and the parsed value is
                    // discarded.
                    return DateTime.TryParse(value, out DateTempResult);

                case InputType.Boolean:
                    // The comparison ignores case, so "TRUE" and "False" both pass.
                    return (value.ToLower() == "true" || value.ToLower() == "false");

                case InputType.FreeText:
                    return true;

                default:
                    throw new Exception("Unsupported validator inputtype");
            }
        }

        public string HumanRuleDescription() {
            // For example, Integer with a maximum of 5 gives "Whole Number with a maximum length
            // of 5".
            return this.HumanInputType() + " with a maximum length of " + this.MaximumLength;
        }

        private string HumanInputType() {
            switch (this.InputType) {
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

        /// <summary>
        /// This runs before the pressed character reaches the control, and setting e.Handled to
        /// true drops the key.
        /// </summary>
        private void ControlToValidate_KeyPress(System.Object sender, System.Windows.Forms.KeyPressEventArgs e) {
            // A partly typed address, date or true/false value cannot pass, so checking each key
            // would block typing any such value.
            if(this.InputType == InputType.EmailAddress || this.InputType == InputType.Date || this.InputType == InputType.Boolean) return;

            if (this.ValidationTypeSupported() == true) {
                // The candidate text is built from the current selection, because the control's
                // Text does not yet hold the pressed key.
                string valueAfterKeyPressed = this.GetTextForAfterKeyPressed(e.KeyChar);
                if (this.ControlToValidate is ComboBox) {
                    ComboBox comboBox = (ComboBox)this.ControlToValidate;
                    // A DropDownList with nothing selected still goes through IsValid below.
                    if (comboBox.DropDownStyle == ComboBoxStyle.DropDownList) {
                        // No need for validation here.
                        if (comboBox.SelectedIndex >= 0)
                            return;
                    }
                }
                // With the Integer type, typing "a" into "12" gives "12a", which fails, so the key
                // is dropped.
                bool isValid = this.IsValid(valueAfterKeyPressed);

                // An empty candidate never shows the balloon, and only TextBox controls get one.
                if (!isValid && this.ControlToValidate is TextBox && !string.IsNullOrEmpty(valueAfterKeyPressed)) {
                    BalloonTip.EditBalloon tBalloon = new BalloonTip.EditBalloon();
                    tBalloon.Title = this.HumanDescription;
                    tBalloon.TitleIcon = BalloonTip.TooltipIcon.Warning;
                    tBalloon.Text = this.HumanRuleDescription();
                    tBalloon.Parent = this.ControlToValidate;
                    // Any exception from showing the balloon is swallowed, so Handled is still set
                    // below.
                    try {
                        tBalloon.Show();
                    } catch { };
                }
                // Invalid keys are dropped whether or not a balloon was shown.
                e.Handled = !isValid;
            } else 
                e.Handled = true;
        }

        private bool ValidationTypeSupported() {
            if (this.ControlToValidate is TextBox || this.ControlToValidate is ComboBox) {
                return true;
            } else {
                return false;
            }
        }

        /// <summary>
        /// Splices the key into the text in place of any selection. For example, "1234" with start
        /// 1, length 2 and key '9' gives "1" + "9" + "4" = "194".
        /// </summary>
        private string GetTextForAfterKeyPressed(char character) {
            string currentText;
            int currentSelectionStart;
            int currentSelectionLength;

            if (this.ControlToValidate is TextBox) {
                TextBox textBoxControl = (TextBox)this.ControlToValidate;
                currentText = textBoxControl.Text;
                currentSelectionStart = textBoxControl.SelectionStart;
                currentSelectionLength = textBoxControl.SelectionLength;
            } else if (this.ControlToValidate is ComboBox) {
                ComboBox comboBoxControl = (ComboBox)this.ControlToValidate;
                currentText = comboBoxControl.Text;
                currentSelectionStart = comboBoxControl.SelectionStart;
                currentSelectionLength = comboBoxControl.SelectionLength;
            } else {
                throw new Exception("Control " + this.ControlToValidate.GetType().ToString() + " not supported for validation");
            }

            string textPreceedingSelection, textFollowingSelection;
            if (currentSelectionLength > 0) {
                textPreceedingSelection = currentText.Substring(0, currentSelectionStart);
                // The following part starts just after the selection and runs to the end. For
                // "1234" with start 1 and length 2, that is 4 - 2 - 1 = 1 character from index 3,
                // giving "4".
                textFollowingSelection = currentText.Substring((currentSelectionStart + currentSelectionLength), currentText.Length - currentSelectionLength - currentSelectionStart);
            } else {
                textPreceedingSelection = currentText.Substring(0, currentSelectionStart);
                textFollowingSelection = currentText.Substring((currentSelectionStart), currentText.Length - currentSelectionStart);
            }

            // '\b' is the backspace character and adds nothing, so with a selection the result is
            // the text with the selection removed, for example "14".
            if (character == '\b') {
                return textPreceedingSelection + textFollowingSelection;
            } else {
                return textPreceedingSelection + character.ToString() + textFollowingSelection;
            }
        }

        //--------------------------------------------------------------------------------
        // Destructor
        //--------------------------------------------------------------------------------
        ~RealTimeValidationRule() {
            // A new delegate for the same method and instance matches the one added in the
            // constructor, so this removes it.
            this.ControlToValidate.KeyPress -= new System.Windows.Forms.KeyPressEventHandler(ControlToValidate_KeyPress);
        }
    }
}
