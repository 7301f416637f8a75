/*
 * Holds one hazard criterion as a group, a hazard name, an integer score and a field name, all
 * filled by the constructor and kept as public fields.
 */
namespace Lifespan.Transfer_Objects
{
    class HhsrsCriteriaItem
    {
        #region Properties

       public string HazardGroup, Hazard;
       public int Score;
       public string Fieldname;

        #endregion

        #region Constructors

        public HhsrsCriteriaItem(string hazardGroup, string hazard, int score, string fieldname)
        {
            HazardGroup = hazardGroup;
            Hazard = hazard;
            Score = score;
            Fieldname = fieldname;
        }
        #endregion
    }
}
