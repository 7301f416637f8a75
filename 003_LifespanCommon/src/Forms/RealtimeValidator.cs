/*
 * Keeps each added real-time rule in a list, which holds a reference to every rule for as long as
 * the validator lives.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace Lifespan.Common.Forms
{
    public class RealTimeValidator
    {
        private List<RealTimeValidationRule> rules = new List<RealTimeValidationRule>();

        public void AddRule(RealTimeValidationRule rule)
        {
            this.rules.Add(rule);
        }
    }
}
