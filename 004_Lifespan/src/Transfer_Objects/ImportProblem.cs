using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// A problem found while checking surveys from the handheld before they are imported:
    /// the property, where in the survey, what is wrong and the code that was not found.
    /// </summary>
    public class ImportProblem
    {
        public string UPRN;
        public string Location;
        public string Problem;
        public string Code;

        public ImportProblem(string uprn, string location, string problem, string code)
        {
            this.UPRN = uprn;
            this.Location = location;
            this.Problem = problem;
            this.Code = code;
        }
    }
}
