/*
 * Event arguments carrying a sub-item number and an int-keyed dictionary of PropertyAppraisal
 * values; both are set by the constructor and can be replaced through the properties.
 */
using System;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;

namespace Lifespan.Business_Objects
{
    public class UpdateAddressListCallBackEventArgs : EventArgs
    {
        #region Variables

        private int subItem;
        private Dictionary<int, PropertyAppraisal> propertyRankings = new Dictionary<int, PropertyAppraisal>();

        #endregion

        #region Properties

        public Dictionary<int, PropertyAppraisal> PropertyRankings
        {
            get { return this.propertyRankings; }
            set { this.propertyRankings = value; }
        }

        public int SubItem
        {
            get { return this.subItem; }
            set { this.subItem = value; }
        }

        #endregion

        #region Construction

        /// <summary>
        /// The dictionary reference is stored as given, so the sender and the handlers share one
        /// instance, and passing null replaces the empty default.
        /// </summary>
        public UpdateAddressListCallBackEventArgs(int subItem, Dictionary<int, PropertyAppraisal> propertyRankings)
        {
            this.SubItem = subItem;
            this.PropertyRankings = propertyRankings;
        }

        #endregion


        
    }
}
