using System;
using System.Collections.Generic;
using Lifespan.Common;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// The schedule of cyclical (servicing) visits of a maintenance component and its next planned
    /// works.
    /// </summary>
    public class CyclicalBusObj
    {
        /// <summary>
        /// The earliest visit of the component that is not completed; null when there is none.
        /// </summary>
        public CyclicalData GetNextScheduledCyclicalMaintenance(int MaintenanceHeaderCode, SQLServer server)
        {
            CyclicalData next = null;
            foreach (CyclicalData visit in new CyclicalDataDao().SelectMultipleCyclicalData(MaintenanceHeaderCode, server))
            {
                if (visit.IsCompleted || !visit.ScheduledDate.HasValue) continue;
                if (next == null || visit.ScheduledDate < next.ScheduledDate) next = visit;
            }
            return next;
        }

        /// <summary>
        /// Moves the schedule to the installation date: the next visit falls on it, each later
        /// visit that is not completed moves by the same number of days (so the intervals stay),
        /// and the cyclical start date becomes the installation date.
        /// </summary>
        public void UpdateExistingCyclicalSchedule(CyclicalHeader Header, CyclicalData NextVisit, DateTime InstallationDate, SQLServer server)
        {
            CyclicalDataDao dao = new CyclicalDataDao();
            if (NextVisit != null && NextVisit.ScheduledDate.HasValue)
            {
                TimeSpan shift = InstallationDate.Date - NextVisit.ScheduledDate.Value.Date;
                foreach (CyclicalData visit in dao.SelectMultipleCyclicalData(Header.MaintenanceHeaderCode, server))
                {
                    if (visit.IsCompleted || !visit.ScheduledDate.HasValue || visit.ScheduledDate < NextVisit.ScheduledDate) continue;
                    visit.ScheduledDate = visit.ScheduledDate.Value + shift;
                    dao.UpdateCyclicalData(visit, server);
                }
            }
            Header.CyclicalStartDate = InstallationDate;
            new CyclicalHeaderDao().UpdateCyclicalHeader(Header, server);
        }

        /// <summary>
        /// The planned works of the component that are not completed and fall in the earliest
        /// action year; null when there are none.
        /// </summary>
        public MaintenanceData GetNextScheduledPlannedMaintenance(int MaintenanceHeaderCode, SQLServer server)
        {
            MaintenanceData next = null;
            foreach (MaintenanceData works in new MaintenanceDao().SelectMultipleMaintenanceData(MaintenanceHeaderCode, server))
            {
                if (works.Completed) continue;
                if (next == null || works.ActionYear < next.ActionYear) next = works;
            }
            return next;
        }
    }
}
