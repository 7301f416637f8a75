/*
 * Holds one field's value with its required flag, maximum length and expected input type, and
 * checks the value's text against them; HumanRuleDescription states the same rule for messages.
 * IsValid and HumanInputType both throw on an input type that neither switch lists.
 */
namespace Lifespan.Common.Validation
{
    using System;
    using System.Text.RegularExpressions;
    public class ValidationRule
    {
        public object ObjectToValidate = null;
        public string HumanDescription = string.Empty;
        public InputType InputType;
        public int MaximumLength;
        public bool IsRequiredField;

        public ValidationRule(object objectToValidate, bool isRequiredField, InputType inputType, string humanDescription, int maximumLength)
        {
            this.ObjectToValidate = objectToValidate;
            this.HumanDescription = humanDescription;
            this.InputType = inputType;
            this.MaximumLength = maximumLength;
            this.IsRequiredField = isRequiredField;
        }

        /// <summary>
        /// Determines if the rule has been broken
        /// </summary>
        public bool IsValid()
        {
            string objectAsString = ConvertAdapter.ToString(this.ObjectToValidate);

            // Order matters: a missing required value fails first, then an over-long value, and
            // only then does an empty optional value pass without a type check; a MaximumLength of
            // 0 rejects any non-empty value.
            if (string.IsNullOrEmpty(objectAsString) && this.IsRequiredField)
                return false;
            if (objectAsString.Length > this.MaximumLength)
                return false;
            if (string.IsNullOrEmpty(objectAsString))
                return true;

            DateTime dateCheck = new DateTime();

            switch (this.InputType)
            {
                case InputType.Alphanumeric:
                    return Regex.IsMatch(objectAsString, "^[a-zA-Z0-9]*$");
                case InputType.EmailAddress:
                    return Regex.IsMatch(objectAsString, @"\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*");
                case InputType.Integer:
                    return Regex.IsMatch(objectAsString, @"^-?(\d+)?$");
                case InputType.PositiveInteger:
                    return Regex.IsMatch(objectAsString, @"^(\d+)?$");
                case InputType.Numeric:
                    // Digits are needed before any point: "-12." and "3.5" pass, while ".5" and
                    // "1e3" fail.
                    return Regex.IsMatch(objectAsString, @"^-?(\d+)(\.\d*)?$");
                case InputType.Date:
                    // Parses with the current culture, so which texts count as dates depends on
                    // the machine's settings.
                    return DateTime.TryParse(objectAsString, out dateCheck);
                case InputType.Boolean:
                    // Case-insensitive: "TRUE" and "False" pass, while "1" and "yes" fail.
                    return (objectAsString.ToLower() == "true" || objectAsString.ToLower() == "false");
                case InputType.FreeText:
                    return true;
                default:
                    throw new Exception("Unsupported validator inputtype");
            }
        }

        public string HumanRuleDescription()
        {
            // A Numeric rule with length 10 reads "Number with a maximum length of 10".
            return this.HumanInputType() + " with a maximum length of " + this.MaximumLength;
        }

        private string HumanInputType()
        {
            switch (this.InputType)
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
