using System.Windows.Forms;
using Aspose.Words;
using Lifespan.Transfer_Objects;
using Microsoft.Win32;
using EventLog = System.Diagnostics.EventLog;
namespace Lifespan
{
    public partial class UserControlRdSAP2009_991 : UserControl
    {
        /// <summary>
        /// Reload the current list of addresses to match those on file
        /// </summary>
        public delegate void ReloadAddressListDelegate();

        #region Delegates

        /// <summary>
        /// The callback to clear the displayed property takes no arguments.
        /// </summary>
        private delegate void clearCall();

        /// <summary>
        /// The callback to update the display takes the code of the property to show.
        /// </summary>
        private delegate void updateCall(int PropertyCode);
        #endregion
    }
}
