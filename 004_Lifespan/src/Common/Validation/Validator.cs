/*
 * Collects validation rules and checks them all at once, writing one message line per failing rule
 * into ValidationMessage.
 */
using System.Collections.Generic;

namespace Lifespan.Common.Validation
{
    public class Validator
    {
        private List<ValidationRule> rules = new List<ValidationRule>();
        private System.Text.StringBuilder _validationMessage;

        public System.Text.StringBuilder ValidationMessage
        {
            get { return _validationMessage; }
            set { _validationMessage = value; }
        }   

        public void AddRule(ValidationRule rule)
        {
            rules.Add(rule);
        }

        /// <summary>
        /// Determines if all added validation rules are valid or not
        /// </summary>
        public bool Validate()
        {
            bool valid = true;
            
            // A fresh builder on each call drops earlier messages. Every rule is checked rather
            // than stopping at the first failure, and with no rules the result is true with an
            // empty message.
            _validationMessage = new System.Text.StringBuilder();
            
            foreach (ValidationRule rule in rules)
            {
                if (!rule.IsValid())
                {
                    valid = false;
                    _validationMessage.AppendLine("Invalid " + rule.HumanDescription + " (should be " + rule.HumanRuleDescription() + ")");
                }
            }
            
            return valid;
        }
    }
}
