/*
 * Windows Forms control that loads or clears its form data for a property code, re-running its
 * public entry points on the UI thread when called from another thread; construction removes the
 * improvement-measures tab.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace Lifespan
{
	public partial class UserControlRdSAP2005: System.Windows.Forms.UserControl
	{

        public void updateControl(int PropertyCode)
        {
            // Invoke blocks until the UI thread re-runs this method, which then takes the else
            // branch.
            if (this.InvokeRequired)
            {
                updateCall run = new updateCall(updateControl);
                this.Invoke(run, new object[] { PropertyCode });
            }
            else
            {
                this.LoadFormData(PropertyCode);
            }
        }

        public void clearControl()
        {
            if (this.InvokeRequired)
            {
                clearCall run = new clearCall(clearControl);
                this.Invoke(run, new object[] { });
            }
            else
            {
                this.Clear();
            }
        }

        public UserControlRdSAP2005()
        {
            //Needed for Win Forms Designer support
            InitializeComponent();
            // Must follow InitializeComponent, which creates the tab control and page.
            InputTabControl.Controls.Remove(tabPageImprovementMeasures); 
        }
    }
}
