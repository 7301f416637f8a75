/*
 * Holds, as plain public fields with no behaviour, the cyclical maintenance details of one
 * maintenance header and its property; the two nullable dates stay null until set.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// The cyclical-maintenance details of one maintenance header.
    /// </summary>
    public class CyclicalHeader
    {
        public int MaintenanceHeaderCode;
        public int PropertyCode;
        public string AssetID;
        public string Description1;
        public string Description2;
        public string Reference;
        public int MaintenanceContractorID;
        public int InstallationContractorID;
        public DateTime? WarrantyExpiryDate;
        public DateTime? CyclicalStartDate;
        public string Comments;
    }
}
