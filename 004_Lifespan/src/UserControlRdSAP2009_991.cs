/*
 * Fills a user control with one property's RdSAP 2009 9.91 assessment. It first enables the output
 * menu items according to which PDF reports exist in a per-project temporary folder. It then reads
 * the address, the lodgement record and the improvement ratings from SQL Server and fills the
 * lodgement and rating controls. The assessment row from ReadRdData chooses the path: a normal
 * assessment shows ratings and improvement measures in update mode, a manually inserted one
 * disables posting, copying and survey calculation, and a missing one clears isRdSAP991Present.
 * ClearFormData hides the panels and puts the context menu back in create mode.
 */
using System;
using System.Drawing;
using System.IO;
using System.Security.Principal;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Properties;
using Lifespan.Transfer_Objects;
using RdSAP2009;
using Settings = Lifespan.Properties.Settings;
using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;

namespace Lifespan
{
    public partial class UserControlRdSAP2009_991 : UserControl
    {
        /// <summary>
        /// Stores the property code in a field and refreshes the report menu items before any
        /// database access, so those items are updated even when the code is not usable.
        /// </summary>
        public void LoadFormData(int intPCode)
        {
            intPropertyCode = intPCode;
            var general = new SAP2009General();
            // The folder is TempPath\RdSAP2009Outputs\<project label>; strOutputPathName keeps it
            // for the report file checks below.
            var path = Path.Combine(SystemSettings.TempPath, "RdSAP2009Outputs");
            path = Path.Combine(path, general.GetProjectLabel());
            strOutputPathName = path;
            var str = strOutputPathName + "\\RdInputData.pdf";
            // Both the input data item and the outputs item depend on RdInputData.pdf, while the
            // EPC item depends only on EPCData.pdf.
            miRdInputData.Enabled = general.IsFile(str);
            miOutputs.Enabled = general.IsFile(str);
            str = strOutputPathName + "\\EPCData.pdf";
            miEPCData.Enabled = general.IsFile(str);
            // A code of zero or less, for example 0 for no property selected, stops here, so no
            // database read happens and the controls keep their current text.
            if (intPropertyCode <= 0)
            {
                return;
            }

            using (var oSqlCon = Utilities.CreateSqlServer())
            {
                try
                {
                    var addressDao = new AddressDao();
                    var address = addressDao.SelectAddress(intPropertyCode, oSqlCon);
                    // A missing address ends the load before any lodgement data is read; the using
                    // block still disposes the connection.
                    if (address == null)
                    {
                        MessageBox.Show(
                            "An error was encountered retrieving the current property address, please ensure this address has not been recently deleted.",
                            "Address not found", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        return;
                    }

                    var sap2009_991lodgedDao = new SAP2009_991lodgedDao();
                    objRdSAP2009Lodged = sap2009_991lodgedDao.SelectSapLodged(intPropertyCode, oSqlCon);
                    var ImprovementsLhDao = new RdSap2009_991ImprovementsLhDao();
                    var rdsap2009_991improvementslh =
                        ImprovementsLhDao.Selectrdsap2009_991improvementslh(intPropertyCode, oSqlCon);
                    var assessmentWasManuallyInserted =
                        sap2009_991lodgedDao.AssessmentWasManuallyInserted(intPropertyCode, oSqlCon);
                    // Without a lodgement record the four lodgement fields are blanked; with one,
                    // the date is only written when it has a value, so otherwise it keeps its
                    // earlier text.
                    if (objRdSAP2009Lodged == null)
                    {
                        RRN.Text = "";
                        LodgedDate.Text = "";
                        DEAName.Text = "";
                        DEACertificateNumber.Text = "";
                    }

                    if (objRdSAP2009Lodged != null)
                    {
                        if (objRdSAP2009Lodged.LodgedDate.HasValue)
                        {
                            LodgedDate.Text = objRdSAP2009Lodged.LodgedDate.Value.ToLongDateString();
                        }

                        RRN.Text = objRdSAP2009Lodged.RRN;
                        labelRRN.ForeColor = Color.Blue;
                        labelRRN.Font = new Font(labelRRN.Font, FontStyle.Underline);
                        DEAName.Text = objRdSAP2009Lodged.FirstName + " " + objRdSAP2009Lodged.LastName;
                        DEACertificateNumber.Text = objRdSAP2009Lodged.CertificateNumber;
                        gbLodgement.Visible = true;
                        tableLayoutPanel1.Visible = true;
                        // Stored improvement ratings are shown only when the assessment was
                        // inserted by hand and its ratings were also updated by hand. Each rating
                        // is written only when its value is above zero, so a zero value leaves the
                        // previous text in place.
                        if (assessmentWasManuallyInserted &&
                            sap2009_991lodgedDao.RatingsWereManuallyUpdated(intPropertyCode, oSqlCon))
                        {
                            gbRatings.Visible = true;
                            if (rdsap2009_991improvementslh.Current_SAPvalue > 0)
                            {
                                SAPRatingCurrent.Text = rdsap2009_991improvementslh.Current_SAPrating.ToString();
                            }

                            if (rdsap2009_991improvementslh.Potential_SAPvalue > 0)
                            {
                                SAPRatingPotential.Text = rdsap2009_991improvementslh.Potential_SAPrating.ToString();
                            }

                            if (rdsap2009_991improvementslh.Current_EIvalue > 0)
                            {
                                EIRatingCurrent.Text = rdsap2009_991improvementslh.Current_EIrating.ToString();
                            }

                            if (rdsap2009_991improvementslh.Potential_EIvalue > 0)
                            {
                                EIRatingPotential.Text = rdsap2009_991improvementslh.Potential_EIrating.ToString();
                            }
                        }
                    }

                    // The wait cursor is reset in the finally block, so it is restored even when
                    // loading throws.
                    Cursor.Current = Cursors.WaitCursor;
                    var rdSapDatum = new RdSAP2009Data();
                    var sapSqlInterface = new SAP2009sqlInterface();
                    SAP2009sqlInterface.sqlOpenConnection();
                    // Built from an integer, so for code 42 the clause is "PropertyCode = 42".
                    var strWhereClause = "PropertyCode = " + intPropertyCode;
                    var dataRow = ReadRdData(intPropertyCode);
                    // These four items start enabled; only the manually inserted branch below
                    // turns three of them off again.
                    manuallyAssignRRNToolStripMenuItem.Enabled = true;
                    postAssessmentToCompanyAccountToolStripMenuItem.Enabled = true;
                    ToolStripMenuItemCopy.Enabled = true;
                    calculateOutstandingsurveysToolStripMenuItem.Enabled = true;
                    // A calculated assessment row takes this branch; a manual insert with a row
                    // takes the next one, and a missing row takes the last.
                    if (dataRow != null && !assessmentWasManuallyInserted)
                    {
                        gbRatings.Visible = true;
                        gbLodgement.Visible = true;
                        rdSapDatum = RdSapDataRowReaders.ToRdSAP2009Data(dataRow);
                        // Only an exact match on "Scotland" sets isScotland.
                        isScotland = rdSapDatum.Region == "Scotland";
                        // Improvement measures are loaded and shown only when the improvements
                        // table has rows for this property; otherwise they are cleared and hidden.
                        if (SAP2009sqlInterface.sqlHasRecords("991 RdSAP2009-P_Improvements_RdSAP", strWhereClause))
                        {
                            fImprovementsFound = true;
                            LoadImprovementMeasures();
                            tlpImprovementMeasures.Visible = true;
                        }
                        else
                        {
                            fImprovementsFound = false;
                            ClearImprovementMeasures();
                            tlpImprovementMeasures.Visible = false;
                        }

                        tableLayoutPanel1.Visible = true;
                        gbLodgement.Visible = true;
                        gbRatings.Visible = true;
                        contextMenuStrip_Mode(Utilities.EditMode.Update);
                    }
                    else if (assessmentWasManuallyInserted && dataRow != null)
                    {
                        // Only manual RRN assignment stays available for a manually inserted
                        // assessment.
                        manuallyAssignRRNToolStripMenuItem.Enabled = true;
                        postAssessmentToCompanyAccountToolStripMenuItem.Enabled = false;
                        ToolStripMenuItemCopy.Enabled = false;
                        calculateOutstandingsurveysToolStripMenuItem.Enabled = false;
                    }
                    else if (dataRow == null)
                    {
                        isRdSAP991Present = false;
                    }

                    Visible = true;
                }
                catch (Exception ex)
                {
                    // Any failure during loading is reported with the property code in the
                    // message, and the control is not made visible.
                    Utilities.HandleException("Unable to retrieve RdSAP 2009 9.91 Code '" + intPropertyCode + "'", ex);
                }
                finally
                {
                    Cursor.Current = Cursors.Default;
                }
            }
        }

        /// <summary>
        /// Hides the lodgement, ratings and improvement panels, switches the context menu to create
        /// mode and empties the improvement measures.
        /// </summary>
        private void ClearFormData()
        {
            tableLayoutPanel1.Visible = false;
            gbLodgement.Visible = false;
            tlpImprovementMeasures.Visible = false;
            gbRatings.Visible = false;
            contextMenuStrip_Mode(Utilities.EditMode.Create);
            ClearImprovementMeasures();
        }
    }
}
