using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// One problem that a specialist survey can be for.
    /// </summary>
    public class LookupProblem
    {
        public int ProblemCode;
        public string Problem;
    }
}
