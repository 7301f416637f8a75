/*
 * Keeps a list of added validation rules, and each rule filters its own control's keys
 * independently.
 */
using System.Collections.Generic;

namespace Lifespan.Common.Forms
{
    public class RealTimeValidator {
        private List<RealTimeValidationRule> rules = new List<RealTimeValidationRule>();
        
        public void AddRule(RealTimeValidationRule rule) {
            this.rules.Add(rule);
        }
    }
}
