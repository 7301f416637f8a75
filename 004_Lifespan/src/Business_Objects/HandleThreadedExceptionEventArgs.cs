/*
 * Event arguments that carry a single Exception to a handler; the field starts as a new Exception,
 * and the constructor replaces it with whatever is passed in, null included.
 */
using System;

namespace Lifespan.Business_Objects
{
    public class HandleThreadedExceptionEventArgs : EventArgs
    {
        #region Variables

        private Exception exception = new Exception();

        #endregion

        #region Properties

        public Exception Exception
        {
            get { return this.exception; }
            set { this.exception = value; }
        }

        #endregion

        #region Construction

        public HandleThreadedExceptionEventArgs(Exception ex)
        {
            this.Exception = ex;
        }

        #endregion
    }
}
