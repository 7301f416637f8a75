/*
 * Defines the input types used by both validators, along with a batch validator that checks many
 * values at once and reports every failure. Rules are added with AddRule. Validate then asks each
 * rule in turn, adds one line to ValidationMessage for each rule that fails, and returns false if
 * any rule fails. Each rule converts its object to text, applies the required and length checks,
 * and then checks the text against its input type.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Text.RegularExpressions;

namespace Lifespan.Common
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
        FreeText,
        // The names the asbestos module validates with, for the same checks.
        String = FreeText,
        /// <summary>
        /// Each alias shares its target's value, so switches need no case of their own for it, and
        /// adding one would duplicate a case label. HumanInputType gives "Free Text" for String and
        /// TextBox.
        /// </summary>
        TextBox = FreeText,
        DateTime = Date,
        Decimal = Numeric
    }
}

namespace Lifespan.Common.Validation
{
    public class Validator
    {
        private List<ValidationRule> rules = new List<ValidationRule>();
        /// <summary>
        /// Null until the first Validate call, which replaces it with a new builder on every call.
        /// </summary>
        private StringBuilder _validationMessage;
        public StringBuilder ValidationMessage
        {
            get
            {
                return _validationMessage;
            }
            set
            {
                _validationMessage = value;
            }
        }

        public void AddRule(ValidationRule rule)
        {
            this.rules.Add(rule);
        }

        public bool Validate()
        {
            bool output = true;
            _validationMessage = new StringBuilder();

            // Every rule runs even after a failure, so the message lists all problems. For
            // example, a 60-character Surname on a FreeText rule with maximum 50 adds "Invalid
            // Surname (should be Free Text with a maximum length of 50)".
            foreach (ValidationRule rule in rules)
            {
                if (!rule.IsValid())
                {
                    output = false;
                    _validationMessage.AppendLine("Invalid " + rule.HumanDescription + " (should be " + rule.HumanRuleDescription() + ")");
                }
            }
            return output;
        }
    }

    public class ValidationRule
    {
        public object ObjectToValidate;
        public string HumanDescription;
        public InputType InputType;
        public bool IsRequiredField;
        public int MaximumLength = 0;

        public ValidationRule(object objectToValidate, bool isRequiredField, InputType inputType, string humanDescription, int maximumLength)
        {
            this.ObjectToValidate = objectToValidate;
            this.HumanDescription = humanDescription;
            this.InputType = inputType;
            this.MaximumLength = maximumLength;
            this.IsRequiredField = isRequiredField;
        }

        public bool IsValid()
        {
            string value;
            // Converted again on each call; null becomes empty text.
            value = ConvertAdapter.ToString(this.ObjectToValidate);

            // A required rule rejects empty text before any other check.
            if (string.IsNullOrEmpty(value) && IsRequiredField)
            {
                return false;
            }

            // With MaximumLength 0, any non-empty value fails here, whatever its type.
            if (value.Length > MaximumLength)
            {
                return false;
            }

            // Empty optional values pass without the type check, so an optional Integer may be
            // left blank.
            if (string.IsNullOrEmpty(value))
            {
                return true;
            }

            DateTime d = new DateTime();
            switch (InputType)
            {
                case InputType.Alphanumeric:
                    return Regex.IsMatch(value, "^[a-zA-Z0-9]*$");
                case InputType.EmailAddress:
                    return Regex.IsMatch(value, @"\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*");
                case InputType.Integer:
                    return Regex.IsMatch(value, "^-?(\\d+)?$");
                case InputType.PositiveInteger:
                    return Regex.IsMatch(value, "^(\\d+)?$");
                case InputType.Numeric:
                    // Unlike the key-press rule, this one needs at least one digit before any
                    // point: "12." passes, but "-" and ".5" do not.
                    return Regex.IsMatch(value, @"^-?(\d+)(\.\d*)?$");
                case InputType.Date:
                    // Parsed with the current culture, whatever format HumanInputType describes.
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
                    return "Free Text";
                default:
                    throw new Exception("Unsupported validator inputtype");
            }
        }
    }
}
