namespace Lifespan.Business_Objects
{
    /// <summary>The 30 day review reports that ReviewBusObj can produce.</summary>
    public enum ReviewReportType
    {
        ApplianceServicing,
        AsbestosRiskReview,
        FireRiskReview,
        WaterRiskReview,
        CyclicalOverdue,
        CyclicalHighPriority,
        CyclicalLowPriority
    }
}
