/*
 * Shows one Address's district, estate, block, archetype and four division names in read-only
 * boxes on a top-most window. Row captions come from SystemSettings prompts when the form loads.
 * Callers off the UI thread push a new address, or blank the boxes, through updateControl and
 * clearControl, which marshal onto the UI thread first. Right-clicking any of the eight boxes
 * offers a filter built from that box, after which ReloadAddressList is raised.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using static Lifespan.Business_Objects.DataDictionary;
using static Lifespan.Core.Utilities;
using System.Data.SqlServerCe;
using Lifespan.Transfer_Objects;


using Aspose.Words;
using Aspose.Words.Reporting;

namespace Lifespan
{
    public partial class FormAreaDetails : Form
    {
        /// <summary>
        /// Raised after a filter is added from the context menu; it carries no data, so subscribers
        /// must reread the current filter themselves.
        /// </summary>
        public delegate void ReloadAddressListDelegate();
        public event ReloadAddressListDelegate ReloadAddressList;

        private delegate void clearCall();
        private delegate void updateCall(Address address);

        /// <summary>
        /// Set by SetDataToControl; Clear leaves it holding the last address.
        /// </summary>
        private Address InitialAddress;

        public FormAreaDetails()
        {
            InitializeComponent();
        }
        /// <summary>
        /// When InvokeRequired, re-enters itself on the UI thread through Invoke, which blocks the
        /// caller until SetDataToControl has run.
        /// </summary>
        public void updateControl(Address address)
        {
            if (this.InvokeRequired)
            {
                updateCall d = new updateCall(updateControl);
                this.Invoke(d, new object[] { address});
            }
            else
            {
                this.SetDataToControl(address);
            }
        }
        public void clearControl()
        {
            if (this.InvokeRequired)
            {
                clearCall d = new clearCall(clearControl);
                this.Invoke(d);
            }
            else
            {
                this.Clear();
            }
        }

        private void Clear()
        {
            this.BlockCode.Text = string.Empty;
            this.DistrictCode.Text = string.Empty;
            this.EstateCode.Text = string.Empty;
            this.ArchetypeCode.Text = string.Empty;
            this.Analysis1Code.Text = string.Empty;
            this.Analysis2Code.Text = string.Empty;
            this.Analysis3Code.Text = string.Empty;
            this.Analysis4Code.Text = string.Empty;        
        }
        /// <summary>
        /// Does no marshalling, so it must run on the UI thread. A null address throws on BlockName
        /// after InitialAddress has already been set.
        /// </summary>
        public void SetDataToControl(Address address)
        {
            InitialAddress = address;
            this.BlockCode.Text = address.BlockName;
            this.DistrictCode.Text = address.DistrictName;
            this.EstateCode.Text = address.EstateName;
            this.ArchetypeCode.Text = address.ArchetypeName;
            this.Analysis1Code.Text = address.Analysis1Name;
            this.Analysis2Code.Text = address.Analysis2Name;
            this.Analysis3Code.Text = address.Analysis3Name;
            this.Analysis4Code.Text = address.Analysis4Name;
        }
        private void pictureSummaryClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Replaces the designer captions once at load, so prompt changes made later are not shown.
        /// </summary>
        private void FormAreaDetails_Load(object sender, EventArgs e)
        {
            this.labelDistrict.Text =  SystemSettings.DistrictPrompt;
            this.labelEstate.Text = SystemSettings.EstatePrompt;
            this.labelBlock.Text =  SystemSettings.BlockPrompt;
            this.labelArchetype.Text =  SystemSettings.ArchetypePrompt;
            this.labelAnalysis1.Text =  SystemSettings.Analysis1Prompt;
            this.labelAnalysis2.Text = SystemSettings.Analysis2Prompt;
            this.labelAnalysis3.Text =  SystemSettings.Analysis3Prompt;
            this.labelAnalysis4.Text =  SystemSettings.Analysis4Prompt;
        }

        
        private void filterBySelectionToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // SourceControl is the box that was right-clicked, so the filter is taken from that
            // box.
            PropertyFilter.AddFilterBySelection(new SurveyModuleItem(LifespanDataSets.PropertyAddress), this.RightClickMenu.SourceControl);
            // Copying to a local keeps the null check and the call on the same delegate if a
            // subscriber detaches in between.
            ReloadAddressListDelegate handler = this.ReloadAddressList;
            if (handler != null)
            {
                handler();
            }
        }

        
    }
}
