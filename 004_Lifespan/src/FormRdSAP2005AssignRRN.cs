/*
 * Enters by hand the lodged RdSAP report reference, the assessor and the four ratings of one
 * property. The two flags given to LoadFormData choose the RdSAP 2009 9.91, RdSAP 2009 or RdSAP
 * 2005 lodged-record DAO. In Update mode the existing record fills the fields first, and if none
 * is found the form drops to Create. OK requires an RRN, builds one SAP2005lodged from the fields,
 * and creates or updates it through the same DAO chosen on load. Only a successful save closes the
 * dialog.
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;

namespace Lifespan
{
    /// <summary>
    /// Records by hand the report reference (RRN) of an RdSAP 2005 assessment lodged elsewhere,
    /// with its assessor and ratings, in [Sap - Lodged]. With no survey of its own the property
    /// then shows these ratings (SAP2005lodgedDao writes them as a manual improvement record).
    /// </summary>
    public partial class FormRdSAP2005AssignRRN : Form
    {
        private int PropertyCode;
        private Utilities.EditMode editMode;
        /// <summary>
        /// These are set by LoadFormData and read again by buttonOK_Click, so both always address
        /// the same lodged table.
        /// </summary>
        private bool rdSAP2009, rdSAP2009_991;

        public FormRdSAP2005AssignRRN()
        {
            InitializeComponent();
        }

        public void LoadFormData(int PropertyCode, Utilities.EditMode editModeIn)
        {
            // Both flags false selects the RdSAP 2005 record.
            LoadFormData(PropertyCode, editModeIn, false, false);
        }

        /// <summary>
        /// The flags pick the lodged-record tables: RdSAP 2009, RdSAP 2009 9.91, or else RdSAP 2005.
        /// </summary>
        public void LoadFormData(int PropertyCode, Utilities.EditMode editModeIn, bool rdSAP2009, bool rdSAP2009_991)
        {
            this.PropertyCode = PropertyCode;
            this.editMode = editModeIn;
            this.rdSAP2009 = rdSAP2009;
            this.rdSAP2009_991 = rdSAP2009_991;
            // Create mode leaves the fields at the designer defaults.
            if (editMode != Utilities.EditMode.Update) return;

            SQLServer server = Utilities.CreateSqlServer();
            // The 9.91 flag is tested first, so it wins when both flags are set. All three DAOs
            // return the same SAP2005lodged type.
            SAP2005lodged lodged = rdSAP2009_991 ? new SAP2009_991lodgedDao().SelectSapLodged(PropertyCode, server)
                : rdSAP2009 ? new SAP2009lodgedDao().SelectSapLodged(PropertyCode, server)
                : new SAP2005lodgedDao().SelectSapLodged(PropertyCode, server);
            // With no record to update, OK will create one instead.
            if (lodged == null) { editMode = Utilities.EditMode.Create; return; }
            RRN.Text = lodged.RRN;
            // Without a lodged date the picker keeps its default value.
            if (lodged.LodgedDate.HasValue) LodgedDate.Value = lodged.LodgedDate.Value;
            FirstName.Text = lodged.FirstName;
            LastName.Text = lodged.LastName;
            CertificateNumber.Text = lodged.CertificateNumber;
            Current_SAPvalue.Value = (decimal)lodged.Current_SAPvalue;
            Potential_SAPvalue.Value = (decimal)lodged.Potential_SAPvalue;
            Current_EIvalue.Value = (decimal)lodged.Current_EIvalue;
            Potential_EIvalue.Value = (decimal)lodged.Potential_EIvalue;
        }

        private void buttonOK_Click(object sender, EventArgs e)
        {
            if (RRN.Text.Trim() == "")
            {
                SAP2005General.StopMessage("Enter the report reference number (RRN).");
                return;
            }
            SAP2005lodged lodged = new SAP2005lodged();
            lodged.PropertyCode = PropertyCode;
            lodged.RRN = RRN.Text.Trim();
            // Only the date part is stored; the time of day is dropped.
            lodged.LodgedDate = LodgedDate.Value.Date;
            lodged.FirstName = FirstName.Text;
            lodged.LastName = LastName.Text;
            lodged.CertificateNumber = CertificateNumber.Text;
            lodged.SAPVersion = SAP2005General.GetSapVersion();
            // The record is marked as entered by a user, not produced by a survey.
            lodged.AddedByUser = true;
            lodged.Current_SAPvalue = (double)Current_SAPvalue.Value;
            lodged.Potential_SAPvalue = (double)Potential_SAPvalue.Value;
            lodged.Current_EIvalue = (double)Current_EIvalue.Value;
            lodged.Potential_EIvalue = (double)Potential_EIvalue.Value;
            try
            {
                SQLServer server = Utilities.CreateSqlServer();
                if (rdSAP2009_991)
                {
                    if (editMode == Utilities.EditMode.Update) new SAP2009_991lodgedDao().UpdateSapLodged(lodged, server);
                    else new SAP2009_991lodgedDao().CreateSapLodged(lodged, server);
                }
                else if (rdSAP2009)
                {
                    if (editMode == Utilities.EditMode.Update) new SAP2009lodgedDao().UpdateSapLodged(lodged, server);
                    else new SAP2009lodgedDao().CreateSapLodged(lodged, server);
                }
                else if (editMode == Utilities.EditMode.Update)
                    new SAP2005lodgedDao().UpdateSapLodged(lodged, server);
                else
                    new SAP2005lodgedDao().CreateSapLodged(lodged, server);
                // DialogResult is set only after the write succeeds; after a failure the dialog
                // stays open with what was entered.
                DialogResult = DialogResult.OK;
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to save the report reference", ex);
            }
        }
    }
}
