using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Rules about the surveys received from the handheld.
    /// </summary>
    public static class SurveyBusObj
    {
        /// <summary>
        /// The calendar year in which the current financial year began: the financial year starts
        /// on SystemSettings.FinancialDay of SystemSettings.FinancialMonth.
        /// </summary>
        public static int FinancialYearStart()
        {
            DateTime today = DateTime.Today;
            int month = SystemSettings.FinancialMonth;
            int day = Math.Min(SystemSettings.FinancialDay, DateTime.DaysInMonth(today.Year, month));
            return today < new DateTime(today.Year, month, day) ? today.Year - 1 : today.Year;
        }
    }
}
