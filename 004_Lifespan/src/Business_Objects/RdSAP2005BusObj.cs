namespace Lifespan.Business_Objects
{
    public class RdSAP2005BusObj
    {
        /// <summary>
        /// Which part of a survey a batch edit applies to (Default: the whole survey).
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
}
