/*
 * Holds one maintenance record as public fields with no behaviour. The fields are codes linking it
 * to a property and to rates data, an action type string, then parallel repair and replace
 * settings for condition, priority, quantity, cost override, cost and scaffold, plus an updated
 * flag, a surveyor name and an optional survey date.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    class LifesurveyMaintenance
    {
        public long PropertyCode;
        public long MaintenanceHeaderCode;
        public long RatesTypeCode;
        public long RatesGroupCode;
        public long MaintenanceGroupCode;
        public long RatesItemCode;
        public long RatesHeaderCode;

        public string ActionType;

        public long RepairRatesDataCode;
        public long RepairConditionCode;
        public long RepairPriorityCode;
        public double RepairQuantity;
        public bool RepairCostOverride;
        public double RepairCost;
        public string RepairScaffoldCode;        
        public int RepairScaffoldQuantity;
        public double RepairScaffoldCost;

        /// <summary>
        /// Only the replace side has its own rates header code beside the shared RatesHeaderCode
        /// above.
        /// </summary>
        public long ReplaceRatesHeaderCode;
        public long ReplaceRatesDataCode;
        public long ReplaceConditionCode;
        public long ReplacePriorityCode;
        public int ReplaceRemainingLife;
        public double ReplaceQuantity;
        public bool ReplaceCostOverride;
        public double ReplaceCost;
        public string ReplaceScaffoldCode;
        public int ReplaceScaffoldQuantity;
        public double ReplaceScaffoldCost;
        public bool ReplaceCompleted;

        public bool Updated;
        public String SurveyorName;
        /// <summary>
        /// Nullable so a record can exist without a survey date; it starts as null.
        /// </summary>
        public DateTime? SurveyDate = null;
    }
}
