/*
 * Declares three delegate types for this control: a public and a private one taking no arguments,
 * and a private one taking an int.
 */
using System.Windows.Forms;

using Microsoft.Win32;

namespace Lifespan
{
    public partial class UserControlRdSAP2009 : UserControl
    {
        public delegate void ReloadAddressListDelegate();

        private delegate void clearCall();

        private delegate void updateCall(int PropertyCode);
    }
}
