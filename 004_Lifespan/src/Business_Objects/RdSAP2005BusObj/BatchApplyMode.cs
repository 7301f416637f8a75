namespace Lifespan.Business_Objects.RdSAP2005BusObj
{
    /// <summary>
    /// Which group of RdSAP fields a batch apply writes to the chosen properties.
    /// </summary>
    public enum BatchApplyMode
    {
        Default,
        MainHeating,
        SecondaryHeating,
        Walls,
        Roof,
        Windows,
        GroundFloor,
        ImprovementMeasureC,
        ImprovementMeasureE,
        ImprovementMeasureF,
        ImprovementMeasureG,
        ImprovementMeasureH,
        ImprovementMeasureN,
        ImprovementMeasureU,
        ImprovementMeasureV
    }
}
