/*
 * Loads one property's RdSAP 2009 assessment into this user control for display. LoadFormData
 * first hides the tab headers and builds the property's output folder. It then enables each output
 * menu item only when its file exists there, and stops early if the property code is not positive.
 * Otherwise it reads product database version details, the address, any lodgement record and the
 * manual-entry flags. Unless the assessment was inserted manually, it then opens the P_Data_RdSAP
 * reader, copies the values into objRdSAP2009Data and writes them into the matching controls. The
 * finally block disposes the SQL server object, closes a reader left open and restores the cursor.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Data.Sql;
using System.IO;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using RdSAP983Calculation;
using Microsoft.Win32;


namespace Lifespan
{
    public partial class UserControlRdSAP2009 : UserControl
    {
        #region Load menu data
        /// <summary>
        /// Fills the control for the property whose code is intPCode. Menu items are refreshed for
        /// any code, but database reads and field display happen only for a code greater than zero.
        /// Errors inside the try block are reported through Utilities.HandleException rather than
        /// thrown to the caller, so a caller cannot tell from this method whether loading
        /// succeeded.
        /// </summary>
        public void LoadFormData(int intPCode)
        {
            // Version text and date are filled by reference from SAP2009.GetEDVersion below. They
            // start empty and null so that a call which leaves them unset is detectable.
            String strEDVersion = String.Empty;
            System.Nullable<System.DateTime> dtEDDate = null;

            // Product database version and date, filled by SAP2009.GetProductDatabaseVersion and
            // shown in both product database titles. The date must come back with a value, because
            // the title line casts it to a non-nullable DateTime.
            String strPDBVersion = String.Empty;
            System.Nullable<System.DateTime> dtPDBDate = null;

            #region Control Initial Setup

            // A fixed tab size one pixel high hides the tab strip, so the user cannot switch pages
            // by clicking tabs. Pages are chosen in code instead, by setting tcMain.SelectedIndex
            // together with the matching lvMain item, as done further down.
            tcMain.ItemSize = new Size(0, 1);
            tcMain.SizeMode = TabSizeMode.Fixed;

            // The property code is kept in the field and passed to objGeneral before the output
            // path is built. The project label requested next is asked for only after this call,
            // so keep the order if these lines move.
            intPropertyCode = intPCode;
            objGeneral.SetPropertyCode(intPropertyCode);

            // Output files live in a per-project folder under the temporary path. For example, a
            // TempPath of C:\Temp and a project label of P42 give C:\Temp\RdSAP2009Outputs\P42.
            // Path.Combine inserts the separators, while the file names below are appended with a
            // literal backslash.
            strOutputPathName = System.IO.Path.Combine(
                SystemSettings.TempPath,
                @"RdSAP2009Outputs");

            strOutputPathName = System.IO.Path.Combine(
                strOutputPathName,
                objGeneral.GetProjectLabel());

            // strOutputFileName is a field reused for each check in turn, so after this block it
            // holds the path of the last file tested, EPCData.pdf. Each menu item is enabled only
            // if its file is already present, so items for outputs not yet produced stay greyed
            // out.
            strOutputFileName = strOutputPathName + @"\EPCData.pdf";
            miEPC.Enabled = objGeneral.IsFile(strOutputFileName);

            // Two menu items depend on the same file: both miRdInputData and miOutputs are enabled
            // exactly when RdInputData.pdf exists.
            strOutputFileName = strOutputPathName + @"\RdInputData.pdf";
            miRdInputData.Enabled = objGeneral.IsFile(strOutputFileName);
            miOutputs.Enabled = objGeneral.IsFile(strOutputFileName);

            // The files ending in I (RdInputDataI, InputDataI, SAPI) are checked separately from
            // their counterparts without the suffix, so each menu item tracks its own file.
            strOutputFileName = strOutputPathName + @"\RdInputDataI.pdf";
            miRdInputDataI.Enabled = objGeneral.IsFile(strOutputFileName);

            strOutputFileName = strOutputPathName + @"\InputData.pdf";
            miInputData.Enabled = objGeneral.IsFile(strOutputFileName);

            strOutputFileName = strOutputPathName + @"\InputDataI.pdf";
            miInputDataI.Enabled = objGeneral.IsFile(strOutputFileName);

            strOutputFileName = strOutputPathName + @"\RHI.pdf";
            miRHI.Enabled = objGeneral.IsFile(strOutputFileName);

            strOutputFileName = strOutputPathName + @"\SAP.pdf";
            miSAP.Enabled = objGeneral.IsFile(strOutputFileName);

            strOutputFileName = strOutputPathName + @"\SAPI.pdf";
            miSAPI.Enabled = objGeneral.IsFile(strOutputFileName);
            
            strOutputFileName = strOutputPathName + @"\Improvements.pdf";
            miImprovements.Enabled = objGeneral.IsFile(strOutputFileName);

            // The lodgement XML is checked like the PDFs; miXML is enabled only when LodgeData.xml
            // is in the output folder.
            strOutputFileName = strOutputPathName + @"\LodgeData.xml";
            miXML.Enabled = objGeneral.IsFile(strOutputFileName);

            // EPCData.pdf is tested a second time here for miEPCData, so miEPC and miEPCData
            // always end up with the same enabled state.
            strOutputFileName = strOutputPathName + @"\EPCData.pdf";
            miEPCData.Enabled = objGeneral.IsFile(strOutputFileName);

            // A code of zero or less means there is no property to load. The method leaves after
            // updating the menus, with no database access, no change to panel visibility and no
            // change to the data fields, which keep whatever they held before.
            if (intPropertyCode <= 0)
                return;
            #endregion

            // The SQL server object is created only after the early return, so every path that
            // reaches it also reaches the finally block that disposes it.
            Lifespan.Common.SQLServer objSQLServer = Lifespan.Core.Utilities.CreateSqlServer();
            // The interface and reader are declared outside the try block so that the finally
            // block can still close a reader left open by an exception or an early return.
            SAP2005SqlInterface objSQLInterface = null;
            SqlDataReader objSQLReader = null;

            try
            {
                // Both version lookups write through their ref arguments. The engine version and
                // date are fetched but not shown by this method, while the product database values
                // feed the titles below.
                SAP2009.GetEDVersion(ref strEDVersion, ref dtEDDate);
                SAP2009.GetProductDatabaseVersion(ref strPDBVersion, ref dtPDBDate);

                // The nullable date is cast directly. If the lookup left it null, the cast throws,
                // the catch block reports the failure, and nothing further is loaded. The second
                // title copies the first so that both heating system pages show the same text.
                ProductDatabaseTitle.Text = "Product Database - V5 (Rev " + strPDBVersion + ", " + ((System.DateTime)dtPDBDate).ToShortDateString() + ")";
                ProductDatabaseTitle_2.Text = ProductDatabaseTitle.Text;

                // Both boiler titles are set here and again inside the data block further down, so
                // they read the same whether or not assessment data is found.
                BoilerTypeTitle.Text = "SAP 2009 Table 4b";
                BoilerTypeTitle_2.Text = "SAP 2009 Table 4b";

                

                AddressDao objAddressDao = new AddressDao();
                // The address is read before anything else about the assessment. A missing address
                // stops the load with a message. The return still runs the finally block, so the
                // cursor is reset and the SQL server object is disposed.
                Lifespan.Transfer_Objects.Address objAddress = objAddressDao.SelectAddress(intPropertyCode, objSQLServer);

                if (objAddress == null)
                {
                    MessageBox.Show("An error was encountered retrieving the current property address, please ensure this address has not been recently deleted.", "Address not found", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    return;
                }

                // Two data access objects are used here, one for the lodgement record and the
                // manual-entry checks, the other for the saved ratings.
                SAP2009lodgedDao objSAP2009lodgedDao                             = new SAP2009lodgedDao();
                RdSap2009ImprovementsLhDao objRdSap2009ImprovementsLhDao        = new RdSap2009ImprovementsLhDao();
                                                                                       
                // The lodgement record is stored in a field rather than a local, so other members
                // of this class can use it after loading. It is null when the property has no
                // lodgement.
                objRdSAP2009Lodged                                               = objSAP2009lodgedDao.SelectSapLodged(intPropertyCode, objSQLServer);
                // The ratings record is later read only when the manual checks below both pass, so
                // the branch that shows manual ratings relies on it having been found.
                RdSap2009ImprovementsLh objRdSap2009ImprovementsLh               = objRdSap2009ImprovementsLhDao.SelectRdSap2009ImprovementsLh(intPCode, objSQLServer);                                                                 
                // Whether the assessment was inserted manually decides the rest of the method.
                // When true, the main data reader branch below is skipped and only lodgement
                // details, plus manual ratings if present, are displayed.
                bool objRdSAP_ManuallyInserted                                   = objSAP2009lodgedDao.AssessmentWasManuallyInserted(intPropertyCode, objSQLServer);

                #region Selected Lodged RdSAP 2009 Data

                // Lodgement details are shown only when a lodgement record exists. If none exists,
                // these labels keep their earlier text and the lodgement group is not made visible
                // here.
                if (objRdSAP2009Lodged != null)
                {
                    // The lodged date is optional and its label is written only when a date is
                    // present. For example, a date of 3 March 2010 would be shown in the long date
                    // format of the current culture.
                    if (objRdSAP2009Lodged.LodgedDate.HasValue)
                    {
                        LodgedDate.Text = objRdSAP2009Lodged.LodgedDate.Value.ToLongDateString();
                    }

                    RRN.Text = objRdSAP2009Lodged.RRN;

                    // The RRN label is given the blue, underlined look of a link. Any click
                    // handling is set up elsewhere, not in this method.
                    labelRRN.ForeColor = Color.Blue;
                    labelRRN.Font = new Font(labelRRN.Font, FontStyle.Underline);

                    // The assessor name is built as first name, a space, then last name, so one
                    // missing part leaves a leading or trailing space.
                    DEAName.Text = objRdSAP2009Lodged.FirstName + " " + objRdSAP2009Lodged.LastName;
                    DEACertificateNumber.Text = objRdSAP2009Lodged.CertificateNumber;

                    // Showing the lodgement group and the RdSAP panel here means a lodged property
                    // displays its lodgement details even on the manual path, where the main data
                    // block never runs.
                    gbLodgement.Visible = true;
                    panelRdSAP2009.Visible = true;

                    // Display Manually Updated Ratings

                    if (objRdSAP_ManuallyInserted && objSAP2009lodgedDao.RatingsWereManuallyUpdated(intPropertyCode, objSQLServer))
                    {
                        // Manual ratings appear only when the assessment was inserted manually and
                        // its ratings were also manually updated. Each rating is written only when
                        // its underlying value is above zero. For example, a current SAP value of
                        // 0 leaves SAPRatingCurrent showing its previous text while the other
                        // three may still update.
                        gbRatings.Visible = true;

                        if (objRdSap2009ImprovementsLh.Current_SAPvalue > 0)
                            SAPRatingCurrent.Text = objRdSap2009ImprovementsLh.Current_SAPrating.ToString();

                        // The potential SAP rating follows the same rule: it is shown only when
                        // the potential SAP value is positive.
                        if (objRdSap2009ImprovementsLh.Potential_SAPvalue > 0)
                            SAPRatingPotential.Text = objRdSap2009ImprovementsLh.Potential_SAPrating.ToString();

                        // The environmental impact ratings are gated in the same way, each
                        // checking its own EI value rather than the SAP values.
                        if (objRdSap2009ImprovementsLh.Current_EIvalue > 0)
                            EIRatingCurrent.Text = objRdSap2009ImprovementsLh.Current_EIrating.ToString();

                        if (objRdSap2009ImprovementsLh.Potential_EIvalue > 0)
                            EIRatingPotential.Text = objRdSap2009ImprovementsLh.Potential_EIrating.ToString();
                    }
                }

                #endregion Selected Lodged RdSAP 2009 Data


                // This second ratings lookup uses intPropertyCode, which equals intPCode by this
                // point, and its result is not kept.
                RdSap2009ImprovementsLhDao objRdSAP2009lodgedImpDao = new RdSap2009ImprovementsLhDao();
                objRdSAP2009lodgedImpDao.SelectRdSap2009ImprovementsLh(intPropertyCode, objSQLServer);

                // The wait cursor is shown while the data reader runs and the form is filled. The
                // finally block restores the default cursor on every exit from the try block,
                // including errors.
                Cursor.Current = Cursors.WaitCursor;
                // The data object is cleared before the reader is tried. If the reader fails to
                // open, or the assessment was inserted manually, objRdSAP2009Data stays null
                // instead of holding data from an earlier property.
                objRdSAP2009Data = null;

                objSQLInterface = new SAP2005SqlInterface();
                objSQLReader = null;


                # region Display Current Mode Data

                // The parameter text is a plain name = value string. For property 42 it is
                // "PropertyCode = 42", and the same string is reused for the improvements check
                // below.
                string strParameters = "PropertyCode = " + intPropertyCode;

                // The reader is opened before the manual-entry flag is tested, so for a manual
                // assessment the reader can still be open when this branch is skipped. The finally
                // block closes it in that case.
                if (objSQLInterface.sqlOpenDR(ref objSQLReader, "P_Data_RdSAP", "", strParameters) &&
                    !objRdSAP_ManuallyInserted)
                {
                    // Making the panel, tabs, ratings and lodgement groups visible here means the
                    // full layout appears only when assessment data was actually read.
                    panelRdSAP2009.Visible = true;
                    tcMain.Visible = true;
                    gbRatings.Visible = true;
                    gbLodgement.Visible = true;

                    // All assessment values are copied out of the reader into one data object.
                    // Every control assignment below reads from that object, not from the reader.
                    objRdSAP2009Data = SAP2009.RdSAP2009Data_Return(objSQLReader);
                    
                    // The reader is closed as soon as its data is copied, before the interface is
                    // used for the improvements and lookup queries that follow. The finally block
                    // closes it again only if it is still open.
                    objSQLInterface.sqlCloseDR(ref objSQLReader);
                    
                    // The improvements flag and list are kept in step. When P_Improvements_RdSAP
                    // has rows, the flag is set and the measures are loaded. Otherwise the flag is
                    // cleared and the measures are emptied, so a property without improvements
                    // does not show another property's list.
                    if (
                        objSQLInterface.sqlHasRecords("P_Improvements_RdSAP",strParameters))
                    {
                        fImprovementsFound = true;
                        LoadImprovementMeasures();
                    }
                    else
                    { 
                        fImprovementsFound = false;
                        ClearImprovementMeasures();
                    }
                        
                    // The page shown last is restored only when its index is at or before the
                    // improvements page. For example, with intLastIndex 2 and intImprovementsIndex
                    // 10, list item 2 and tab page 2 are selected. A later index leaves the
                    // current selection unchanged. Clearing the list selection first means only
                    // one item is left selected, and list index and tab index must stay aligned.
                    if (intLastIndex <= intImprovementsIndex)
                    {
                        // force selection of first panel prior to improvement measures
                        lvMain.SelectedItems.Clear();
                        lvMain.Items[intLastIndex].Selected = true;
                        tcMain.SelectedIndex = intLastIndex;
                    }


                    #region Display Form Data

                    // The clone type text from the data object is shown with a fixed "Current
                    // Status : " prefix.
                    lblCloneType.Text = "Current Status : " + objRdSAP2009Data.GetCloneType;

                    // Address lines come from the address read earlier, not from the assessment
                    // data.
                    Address1.Text = objAddress.Address1;
                    Postcode.Text = objAddress.Postcode;

                    // The survey date goes through its string form to become a nullable date, and
                    // only its date part is shown. The "dd/MM/yyy" format pads the year to at
                    // least three digits, so 5 March 2010 appears as 05/03/2010. If the conversion
                    // yields no date, the box is emptied rather than left with old text.
                    System.Nullable<System.DateTime> dtSurveyDate = Lifespan.Common.ConvertAdapter.ToNullableDateTime(objRdSAP2009Data.SurveyDate.ToString());
                    if (dtSurveyDate.HasValue)
                    {
                        System.DateTime dtSurvey = (System.DateTime)dtSurveyDate;
                        System.DateTime dtSurveyDay = dtSurvey.Date;
                        SurveyDate.Text = dtSurveyDay.ToString("dd/MM/yyy");
                    }
                    else
                    {
                        SurveyDate.Text = String.Empty;
                    }

                    TransactionType.Text = objRdSAP2009Data.TransactionType;
                    // The three regional flags are shown as check boxes, taken straight from the
                    // data object.
                    WelshEPC.Checked = objRdSAP2009Data.WelshEPC;
                    ScotlandCR.Checked = objRdSAP2009Data.ScotlandCR;
                    ScotlandER.Checked = objRdSAP2009Data.ScotlandER;

                    // The RPD code is turned into display text by looking up EnglishText in ED_RPD
                    // for that code. If no row matches, the RPD box keeps its previous text.
                    object objRPD = null;
                    if (objSQLInterface.sqlFindField("ED_RPD", "EnglishText", ref objRPD, "Code = " + objRdSAP2009Data.RPD))
                    {
                        RPD.Text = objRPD.ToString();
                    }

                    RegionTextBox.Text = objRdSAP2009Data.Region;
                    Region2.Text = objRdSAP2009Data.Region2;
                    DwellingType1.Text = objRdSAP2009Data.DwellingType1;
                    DwellingType2.Text = objRdSAP2009Data.DwellingType2;
                    DwellingType3.Text = objRdSAP2009Data.DwellingType3;
                    VentilationType.Text = objRdSAP2009Data.VentilationType;
                    TerrainType.Text = objRdSAP2009Data.TerrainType;
                    NoOfRooms.Text = objRdSAP2009Data.NoOfRooms.ToString();
                    NoOfHeatedRooms.Text = objRdSAP2009Data.NoOfHeatedRooms.ToString();

                    // All ten addenda values are passed as one array in order 1 to 10. LoadAddenda
                    // therefore receives them by position, and adding or reordering entries
                    // changes which addendum each value is matched to.
                    LoadAddenda(new long[] { 
                        objRdSAP2009Data.Addenda1, 
                        objRdSAP2009Data.Addenda2, 
                        objRdSAP2009Data.Addenda3, 
                        objRdSAP2009Data.Addenda4, 
                        objRdSAP2009Data.Addenda5, 
                        objRdSAP2009Data.Addenda6, 
                        objRdSAP2009Data.Addenda7, 
                        objRdSAP2009Data.Addenda8, 
                        objRdSAP2009Data.Addenda9, 
                        objRdSAP2009Data.Addenda10 }); 

                    // The main building's age band, storeys, walls, ground and first floors, roof
                    // and rooms-in-roof follow. Each field maps one to one onto a control of the
                    // same name.
                    AgeBandMain.Text = objRdSAP2009Data.AgeBandMain;
                    NoOfStoreys.Text = objRdSAP2009Data.NoOfStoreys.ToString();

                    WallConstructionMain.Text = objRdSAP2009Data.WallConstructionMain;
                    WallInsulationMain.Text = objRdSAP2009Data.WallInsulationMain;
                    WallInsulationEvidenceMain.Text = objRdSAP2009Data.WallInsulationEvidenceMain;

                    // The alternative wall has its own location, construction, insulation,
                    // evidence and area. The area is numeric, so it is shown through ToString.
                    WallLocationAlt.Text = objRdSAP2009Data.WallLocationAlt;
                    WallConstructionAlt.Text = objRdSAP2009Data.WallConstructionAlt;
                    WallInsulationAlt.Text = objRdSAP2009Data.WallInsulationAlt;
                    WallInsulationEvidenceAlt.Text = objRdSAP2009Data.WallInsulationEvidenceAlt;
                    WallAreaAlt.Text = objRdSAP2009Data.WallAreaAlt.ToString();

                    GroundFloorType.Text = objRdSAP2009Data.GroundFloorType;
                    GroundFloorConstruction.Text = objRdSAP2009Data.GroundFloorConstruction;
                    GroundFloorInsulation.Text = objRdSAP2009Data.GroundFloorInsulation;
                    GroundFloorInsulationEvidence.Text = objRdSAP2009Data.GroundFloorInsulationEvidence;

                    FirstFloorType.Text = objRdSAP2009Data.FirstFloorType;

                    RoofConstructionMain.Text = objRdSAP2009Data.RoofConstructionMain;
                    RoofAccessMain.Checked = objRdSAP2009Data.RoofAccessMain;
                    RoofInsulationTypeMain.Text = objRdSAP2009Data.RoofInsulationTypeMain;
                    RoofInsulationThicknessMain.Text = objRdSAP2009Data.RoofInsulationThicknessMain;
                    RoofInsulationExtraMain.Checked = objRdSAP2009Data.RoofInsulationExtraMain;
                    RoofInsulationEvidenceMain.Text = objRdSAP2009Data.RoofInsulationEvidenceMain;
             
                    // Roof age band and rooms-in-roof insulation details for the main building are
                    // separate from the roof construction fields above.
                    AgeBandRoof.Text = objRdSAP2009Data.AgeBandRoof;
                    RoomsInRoofInsulationTypeMain.Text = objRdSAP2009Data.RoomsInRoofInsulationTypeMain;
                    RoomsInRoofInsulationThicknessMain.Text = objRdSAP2009Data.RoomsInRoofInsulationThicknessMain;
                    RoomsInRoofWallInsulationThicknessMain.Text = objRdSAP2009Data.RoomsInRoofWallInsulationThicknessMain;
                    RoomsInRoofInsulationEvidenceMain.Text = objRdSAP2009Data.RoomsInRoofInsulationEvidenceMain;

                    // Four extensions follow, each with the same set of fields as the main
                    // building plus its own storey count. The control and property names differ
                    // only by the suffix Extension, Extension2, Extension3 or Extension4.
                    AgeBandExtension.Text = objRdSAP2009Data.AgeBandExtension;
                    NoOfStoreysExtension.Text = objRdSAP2009Data.NoOfStoreysExtension.ToString();
                    WallConstructionExtension.Text = objRdSAP2009Data.WallConstructionExtension;
                    WallInsulationExtension.Text = objRdSAP2009Data.WallInsulationExtension;
                    WallInsulationEvidenceExtension.Text = objRdSAP2009Data.WallInsulationEvidenceExtension;
                    GroundFloorTypeExtension.Text = objRdSAP2009Data.GroundFloorTypeExtension;
                    GroundFloorConstructionExtension.Text = objRdSAP2009Data.GroundFloorConstructionExtension;
                    GroundFloorInsulationExtension.Text = objRdSAP2009Data.GroundFloorInsulationExtension;
                    GroundFloorInsulationEvidenceExtension.Text = objRdSAP2009Data.GroundFloorInsulationEvidenceExtension;
                    RoofConstructionExtension.Text = objRdSAP2009Data.RoofConstructionExtension;
                    RoofAccessExtension.Checked = objRdSAP2009Data.RoofAccessExtension;
                    RoofInsulationTypeExtension.Text = objRdSAP2009Data.RoofInsulationTypeExtension;
                    RoofInsulationThicknessExtension.Text = objRdSAP2009Data.RoofInsulationThicknessExtension;
                    RoofInsulationExtraExtension.Checked = objRdSAP2009Data.RoofInsulationExtraExtension;
                    RoofInsulationEvidenceExtension.Text = objRdSAP2009Data.RoofInsulationEvidenceExtension;
                    AgeBandRoofExtension.Text = objRdSAP2009Data.AgeBandRoofExtension;
                    RoomsInRoofInsulationTypeExtension.Text = objRdSAP2009Data.RoomsInRoofInsulationTypeExtension;
                    RoomsInRoofInsulationThicknessExtension.Text = objRdSAP2009Data.RoomsInRoofInsulationThicknessExtension;
                    RoomsInRoofWallInsulationThicknessExtension.Text = objRdSAP2009Data.RoomsInRoofWallInsulationThicknessExtension;
                    RoomsInRoofInsulationEvidenceExtension.Text = objRdSAP2009Data.RoomsInRoofInsulationEvidenceExtension;

                    // Second extension, mapped exactly as the first but with the 2 suffix.
                    AgeBandExtension2.Text = objRdSAP2009Data.AgeBandExtension2;
                    NoOfStoreysExtension2.Text = objRdSAP2009Data.NoOfStoreysExtension2.ToString();
                    WallConstructionExtension2.Text = objRdSAP2009Data.WallConstructionExtension2;
                    WallInsulationExtension2.Text = objRdSAP2009Data.WallInsulationExtension2;
                    WallInsulationEvidenceExtension2.Text = objRdSAP2009Data.WallInsulationEvidenceExtension2;
                    GroundFloorTypeExtension2.Text = objRdSAP2009Data.GroundFloorTypeExtension2;
                    GroundFloorConstructionExtension2.Text = objRdSAP2009Data.GroundFloorConstructionExtension2;
                    GroundFloorInsulationExtension2.Text = objRdSAP2009Data.GroundFloorInsulationExtension2;
                    GroundFloorInsulationEvidenceExtension2.Text = objRdSAP2009Data.GroundFloorInsulationEvidenceExtension2;
                    RoofConstructionExtension2.Text = objRdSAP2009Data.RoofConstructionExtension2;
                    RoofAccessExtension2.Checked = objRdSAP2009Data.RoofAccessExtension2;
                    RoofInsulationTypeExtension2.Text = objRdSAP2009Data.RoofInsulationTypeExtension2;
                    RoofInsulationThicknessExtension2.Text = objRdSAP2009Data.RoofInsulationThicknessExtension2;
                    RoofInsulationExtraExtension2.Checked = objRdSAP2009Data.RoofInsulationExtraExtension2;
                    RoofInsulationEvidenceExtension2.Text = objRdSAP2009Data.RoofInsulationEvidenceExtension2;
                    AgeBandRoofExtension2.Text = objRdSAP2009Data.AgeBandRoofExtension2;
                    RoomsInRoofInsulationTypeExtension2.Text = objRdSAP2009Data.RoomsInRoofInsulationTypeExtension2;
                    RoomsInRoofInsulationThicknessExtension2.Text = objRdSAP2009Data.RoomsInRoofInsulationThicknessExtension2;
                    RoomsInRoofWallInsulationThicknessExtension2.Text = objRdSAP2009Data.RoomsInRoofWallInsulationThicknessExtension2;
                    RoomsInRoofInsulationEvidenceExtension2.Text = objRdSAP2009Data.RoomsInRoofInsulationEvidenceExtension2;

                    // Third extension, mapped with the 3 suffix.
                    AgeBandExtension3.Text = objRdSAP2009Data.AgeBandExtension3;
                    NoOfStoreysExtension3.Text = objRdSAP2009Data.NoOfStoreysExtension3.ToString();
                    WallConstructionExtension3.Text = objRdSAP2009Data.WallConstructionExtension3;
                    WallInsulationExtension3.Text = objRdSAP2009Data.WallInsulationExtension3;
                    WallInsulationEvidenceExtension3.Text = objRdSAP2009Data.WallInsulationEvidenceExtension3;
                    GroundFloorTypeExtension3.Text = objRdSAP2009Data.GroundFloorTypeExtension3;
                    GroundFloorConstructionExtension3.Text = objRdSAP2009Data.GroundFloorConstructionExtension3;
                    GroundFloorInsulationExtension3.Text = objRdSAP2009Data.GroundFloorInsulationExtension3;
                    GroundFloorInsulationEvidenceExtension3.Text = objRdSAP2009Data.GroundFloorInsulationEvidenceExtension3;
                    RoofConstructionExtension3.Text = objRdSAP2009Data.RoofConstructionExtension3;
                    RoofAccessExtension3.Checked = objRdSAP2009Data.RoofAccessExtension3;
                    RoofInsulationTypeExtension3.Text = objRdSAP2009Data.RoofInsulationTypeExtension3;
                    RoofInsulationThicknessExtension3.Text = objRdSAP2009Data.RoofInsulationThicknessExtension3;
                    RoofInsulationExtraExtension3.Checked = objRdSAP2009Data.RoofInsulationExtraExtension3;
                    RoofInsulationEvidenceExtension3.Text = objRdSAP2009Data.RoofInsulationEvidenceExtension3;
                    AgeBandRoofExtension3.Text = objRdSAP2009Data.AgeBandRoofExtension3;
                    RoomsInRoofInsulationTypeExtension3.Text = objRdSAP2009Data.RoomsInRoofInsulationTypeExtension3;
                    RoomsInRoofInsulationThicknessExtension3.Text = objRdSAP2009Data.RoomsInRoofInsulationThicknessExtension3;
                    RoomsInRoofWallInsulationThicknessExtension3.Text = objRdSAP2009Data.RoomsInRoofWallInsulationThicknessExtension3;
                    RoomsInRoofInsulationEvidenceExtension3.Text = objRdSAP2009Data.RoomsInRoofInsulationEvidenceExtension3;

                    // Fourth extension, mapped with the 4 suffix.
                    AgeBandExtension4.Text = objRdSAP2009Data.AgeBandExtension4;
                    NoOfStoreysExtension4.Text = objRdSAP2009Data.NoOfStoreysExtension4.ToString();
                    WallConstructionExtension4.Text = objRdSAP2009Data.WallConstructionExtension4;
                    WallInsulationExtension4.Text = objRdSAP2009Data.WallInsulationExtension4;
                    WallInsulationEvidenceExtension4.Text = objRdSAP2009Data.WallInsulationEvidenceExtension4;
                    GroundFloorTypeExtension4.Text = objRdSAP2009Data.GroundFloorTypeExtension4;
                    GroundFloorConstructionExtension4.Text = objRdSAP2009Data.GroundFloorConstructionExtension4;
                    GroundFloorInsulationExtension4.Text = objRdSAP2009Data.GroundFloorInsulationExtension4;
                    GroundFloorInsulationEvidenceExtension4.Text = objRdSAP2009Data.GroundFloorInsulationEvidenceExtension4;
                    RoofConstructionExtension4.Text = objRdSAP2009Data.RoofConstructionExtension4;
                    RoofAccessExtension4.Checked = objRdSAP2009Data.RoofAccessExtension4;
                    RoofInsulationTypeExtension4.Text = objRdSAP2009Data.RoofInsulationTypeExtension4;
                    RoofInsulationThicknessExtension4.Text = objRdSAP2009Data.RoofInsulationThicknessExtension4;
                    RoofInsulationExtraExtension4.Checked = objRdSAP2009Data.RoofInsulationExtraExtension4;
                    RoofInsulationEvidenceExtension4.Text = objRdSAP2009Data.RoofInsulationEvidenceExtension4;
                    AgeBandRoofExtension4.Text = objRdSAP2009Data.AgeBandRoofExtension4;
                    RoomsInRoofInsulationTypeExtension4.Text = objRdSAP2009Data.RoomsInRoofInsulationTypeExtension4;
                    RoomsInRoofInsulationThicknessExtension4.Text = objRdSAP2009Data.RoomsInRoofInsulationThicknessExtension4;
                    RoomsInRoofWallInsulationThicknessExtension4.Text = objRdSAP2009Data.RoomsInRoofWallInsulationThicknessExtension4;
                    RoomsInRoofInsulationEvidenceExtension4.Text = objRdSAP2009Data.RoomsInRoofInsulationEvidenceExtension4;

                    // Main window details come first: area, whether glazing is multiple, the
                    // double glazing percentage, type and installation. The percentage is numeric
                    // and shown through ToString.
                    WindowAreaMain.Text = objRdSAP2009Data.WindowAreaMain;
                    DoubleGlazingMultipleMain.Checked = objRdSAP2009Data.DoubleGlazingMultipleMain;
                    DoubleGlazingPercentageMain.Text = objRdSAP2009Data.DoubleGlazingPercentageMain.ToString();
                    DoubleGlazingTypeMain.Text = objRdSAP2009Data.DoubleGlazingTypeMain;
                    DoubleGlazingInstalledMain.Text = objRdSAP2009Data.DoubleGlazingInstalledMain;

                    // Up to twelve individual windows are described in parallel slots. Location,
                    // type, area and the rooflight flag with the same number belong to the same
                    // window.
                    WindowLocation1.Text = objRdSAP2009Data.WindowLocation1;
                    WindowLocation2.Text = objRdSAP2009Data.WindowLocation2;
                    WindowLocation3.Text = objRdSAP2009Data.WindowLocation3;
                    WindowLocation4.Text = objRdSAP2009Data.WindowLocation4;
                    WindowLocation5.Text = objRdSAP2009Data.WindowLocation5;
                    WindowLocation6.Text = objRdSAP2009Data.WindowLocation6;
                    WindowLocation7.Text = objRdSAP2009Data.WindowLocation7;
                    WindowLocation8.Text = objRdSAP2009Data.WindowLocation8;
                    WindowLocation9.Text = objRdSAP2009Data.WindowLocation9;
                    WindowLocation10.Text = objRdSAP2009Data.WindowLocation10;
                    WindowLocation11.Text = objRdSAP2009Data.WindowLocation11;
                    WindowLocation12.Text = objRdSAP2009Data.WindowLocation12;

                    WindowType1.Text = objRdSAP2009Data.WindowType1;
                    WindowType2.Text = objRdSAP2009Data.WindowType2;
                    WindowType3.Text = objRdSAP2009Data.WindowType3;
                    WindowType4.Text = objRdSAP2009Data.WindowType4;
                    WindowType5.Text = objRdSAP2009Data.WindowType5;
                    WindowType6.Text = objRdSAP2009Data.WindowType6;
                    WindowType7.Text = objRdSAP2009Data.WindowType7;
                    WindowType8.Text = objRdSAP2009Data.WindowType8;
                    WindowType9.Text = objRdSAP2009Data.WindowType9;
                    WindowType10.Text = objRdSAP2009Data.WindowType10;
                    WindowType11.Text = objRdSAP2009Data.WindowType11;
                    WindowType12.Text = objRdSAP2009Data.WindowType12;

                    // Window areas are numeric and converted with ToString, so an unused slot
                    // shows its stored value, for example 0, rather than an empty box.
                    WindowArea1.Text = objRdSAP2009Data.WindowArea1.ToString();
                    WindowArea2.Text = objRdSAP2009Data.WindowArea2.ToString();
                    WindowArea3.Text = objRdSAP2009Data.WindowArea3.ToString();
                    WindowArea4.Text = objRdSAP2009Data.WindowArea4.ToString();
                    WindowArea5.Text = objRdSAP2009Data.WindowArea5.ToString();
                    WindowArea6.Text = objRdSAP2009Data.WindowArea6.ToString();
                    WindowArea7.Text = objRdSAP2009Data.WindowArea7.ToString();
                    WindowArea8.Text = objRdSAP2009Data.WindowArea8.ToString();
                    WindowArea9.Text = objRdSAP2009Data.WindowArea9.ToString();
                    WindowArea10.Text = objRdSAP2009Data.WindowArea10.ToString();
                    WindowArea11.Text = objRdSAP2009Data.WindowArea11.ToString();
                    WindowArea12.Text = objRdSAP2009Data.WindowArea12.ToString();

                    // The rooflight check boxes complete each of the twelve window slots.
                    Rooflight1.Checked = objRdSAP2009Data.Rooflight1;
                    Rooflight2.Checked = objRdSAP2009Data.Rooflight2;
                    Rooflight3.Checked = objRdSAP2009Data.Rooflight3;
                    Rooflight4.Checked = objRdSAP2009Data.Rooflight4;
                    Rooflight5.Checked = objRdSAP2009Data.Rooflight5;
                    Rooflight6.Checked = objRdSAP2009Data.Rooflight6;
                    Rooflight7.Checked = objRdSAP2009Data.Rooflight7;
                    Rooflight8.Checked = objRdSAP2009Data.Rooflight8;
                    Rooflight9.Checked = objRdSAP2009Data.Rooflight9;
                    Rooflight10.Checked = objRdSAP2009Data.Rooflight10;
                    Rooflight11.Checked = objRdSAP2009Data.Rooflight11;
                    Rooflight12.Checked = objRdSAP2009Data.Rooflight12;
                    
                    // Dimensions for the main building cover the ground floor through the seventh
                    // floor, each with area, height and perimeter, plus a roof floor area. Every
                    // value is numeric and shown through ToString in the current culture.
                    DimensionType.Text = objRdSAP2009Data.DimensionType;
                    GroundFloorArea.Text = objRdSAP2009Data.GroundFloorArea.ToString();
                    GroundFloorHeight.Text = objRdSAP2009Data.GroundFloorHeight.ToString();
                    GroundFloorPerimeter.Text = objRdSAP2009Data.GroundFloorPerimeter.ToString();
                    FirstFloorArea.Text = objRdSAP2009Data.FirstFloorArea.ToString();
                    FirstFloorHeight.Text = objRdSAP2009Data.FirstFloorHeight.ToString();
                    FirstFloorPerimeter.Text = objRdSAP2009Data.FirstFloorPerimeter.ToString();
                    SecondFloorArea.Text = objRdSAP2009Data.SecondFloorArea.ToString();
                    SecondFloorHeight.Text = objRdSAP2009Data.SecondFloorHeight.ToString();
                    SecondFloorPerimeter.Text = objRdSAP2009Data.SecondFloorPerimeter.ToString();
                    ThirdFloorArea.Text = objRdSAP2009Data.ThirdFloorArea.ToString();
                    ThirdFloorHeight.Text = objRdSAP2009Data.ThirdFloorHeight.ToString();
                    ThirdFloorPerimeter.Text = objRdSAP2009Data.ThirdFloorPerimeter.ToString();
                    FourthFloorArea.Text = objRdSAP2009Data.FourthFloorArea.ToString();
                    FourthFloorHeight.Text = objRdSAP2009Data.FourthFloorHeight.ToString();
                    FourthFloorPerimeter.Text = objRdSAP2009Data.FourthFloorPerimeter.ToString();
                    FifthFloorArea.Text = objRdSAP2009Data.FifthFloorArea.ToString();
                    FifthFloorHeight.Text = objRdSAP2009Data.FifthFloorHeight.ToString();
                    FifthFloorPerimeter.Text = objRdSAP2009Data.FifthFloorPerimeter.ToString();
                    SixthFloorArea.Text = objRdSAP2009Data.SixthFloorArea.ToString();
                    SixthFloorHeight.Text = objRdSAP2009Data.SixthFloorHeight.ToString();
                    SixthFloorPerimeter.Text = objRdSAP2009Data.SixthFloorPerimeter.ToString();
                    SeventhFloorArea.Text = objRdSAP2009Data.SeventhFloorArea.ToString();
                    SeventhFloorHeight.Text = objRdSAP2009Data.SeventhFloorHeight.ToString();
                    SeventhFloorPerimeter.Text = objRdSAP2009Data.SeventhFloorPerimeter.ToString();
                    RoofFloorArea.Text = objRdSAP2009Data.RoofFloorArea.ToString();

                    // The four extensions repeat the same floor dimension layout as the main
                    // building, with the Extension, Extension2, Extension3 and Extension4
                    // suffixes.
                    GroundFloorAreaExtension.Text = objRdSAP2009Data.GroundFloorAreaExtension.ToString();
                    GroundFloorHeightExtension.Text = objRdSAP2009Data.GroundFloorHeightExtension.ToString();
                    GroundFloorPerimeterExtension.Text = objRdSAP2009Data.GroundFloorPerimeterExtension.ToString();
                    FirstFloorAreaExtension.Text = objRdSAP2009Data.FirstFloorAreaExtension.ToString();
                    FirstFloorHeightExtension.Text = objRdSAP2009Data.FirstFloorHeightExtension.ToString();
                    FirstFloorPerimeterExtension.Text = objRdSAP2009Data.FirstFloorPerimeterExtension.ToString();
                    SecondFloorAreaExtension.Text = objRdSAP2009Data.SecondFloorAreaExtension.ToString();
                    SecondFloorHeightExtension.Text = objRdSAP2009Data.SecondFloorHeightExtension.ToString();
                    SecondFloorPerimeterExtension.Text = objRdSAP2009Data.SecondFloorPerimeterExtension.ToString();
                    ThirdFloorAreaExtension.Text = objRdSAP2009Data.ThirdFloorAreaExtension.ToString();
                    ThirdFloorHeightExtension.Text = objRdSAP2009Data.ThirdFloorHeightExtension.ToString();
                    ThirdFloorPerimeterExtension.Text = objRdSAP2009Data.ThirdFloorPerimeterExtension.ToString();
                    FourthFloorAreaExtension.Text = objRdSAP2009Data.FourthFloorAreaExtension.ToString();
                    FourthFloorHeightExtension.Text = objRdSAP2009Data.FourthFloorHeightExtension.ToString();
                    FourthFloorPerimeterExtension.Text = objRdSAP2009Data.FourthFloorPerimeterExtension.ToString();
                    FifthFloorAreaExtension.Text = objRdSAP2009Data.FifthFloorAreaExtension.ToString();
                    FifthFloorHeightExtension.Text = objRdSAP2009Data.FifthFloorHeightExtension.ToString();
                    FifthFloorPerimeterExtension.Text = objRdSAP2009Data.FifthFloorPerimeterExtension.ToString();
                    SixthFloorAreaExtension.Text = objRdSAP2009Data.SixthFloorAreaExtension.ToString();
                    SixthFloorHeightExtension.Text = objRdSAP2009Data.SixthFloorHeightExtension.ToString();
                    SixthFloorPerimeterExtension.Text = objRdSAP2009Data.SixthFloorPerimeterExtension.ToString();
                    SeventhFloorAreaExtension.Text = objRdSAP2009Data.SeventhFloorAreaExtension.ToString();
                    SeventhFloorHeightExtension.Text = objRdSAP2009Data.SeventhFloorHeightExtension.ToString();
                    SeventhFloorPerimeterExtension.Text = objRdSAP2009Data.SeventhFloorPerimeterExtension.ToString();
                    RoofFloorAreaExtension.Text = objRdSAP2009Data.RoofFloorAreaExtension.ToString();

                    GroundFloorAreaExtension2.Text = objRdSAP2009Data.GroundFloorAreaExtension2.ToString();
                    GroundFloorHeightExtension2.Text = objRdSAP2009Data.GroundFloorHeightExtension2.ToString();
                    GroundFloorPerimeterExtension2.Text = objRdSAP2009Data.GroundFloorPerimeterExtension2.ToString();
                    FirstFloorAreaExtension2.Text = objRdSAP2009Data.FirstFloorAreaExtension2.ToString();
                    FirstFloorHeightExtension2.Text = objRdSAP2009Data.FirstFloorHeightExtension2.ToString();
                    FirstFloorPerimeterExtension2.Text = objRdSAP2009Data.FirstFloorPerimeterExtension2.ToString();
                    SecondFloorAreaExtension2.Text = objRdSAP2009Data.SecondFloorAreaExtension2.ToString();
                    SecondFloorHeightExtension2.Text = objRdSAP2009Data.SecondFloorHeightExtension2.ToString();
                    SecondFloorPerimeterExtension2.Text = objRdSAP2009Data.SecondFloorPerimeterExtension2.ToString();
                    ThirdFloorAreaExtension2.Text = objRdSAP2009Data.ThirdFloorAreaExtension2.ToString();
                    ThirdFloorHeightExtension2.Text = objRdSAP2009Data.ThirdFloorHeightExtension2.ToString();
                    ThirdFloorPerimeterExtension2.Text = objRdSAP2009Data.ThirdFloorPerimeterExtension2.ToString();
                    FourthFloorAreaExtension2.Text = objRdSAP2009Data.FourthFloorAreaExtension2.ToString();
                    FourthFloorHeightExtension2.Text = objRdSAP2009Data.FourthFloorHeightExtension2.ToString();
                    FourthFloorPerimeterExtension2.Text = objRdSAP2009Data.FourthFloorPerimeterExtension2.ToString();
                    FifthFloorAreaExtension2.Text = objRdSAP2009Data.FifthFloorAreaExtension2.ToString();
                    FifthFloorHeightExtension2.Text = objRdSAP2009Data.FifthFloorHeightExtension2.ToString();
                    FifthFloorPerimeterExtension2.Text = objRdSAP2009Data.FifthFloorPerimeterExtension2.ToString();
                    SixthFloorAreaExtension2.Text = objRdSAP2009Data.SixthFloorAreaExtension2.ToString();
                    SixthFloorHeightExtension2.Text = objRdSAP2009Data.SixthFloorHeightExtension2.ToString();
                    SixthFloorPerimeterExtension2.Text = objRdSAP2009Data.SixthFloorPerimeterExtension2.ToString();
                    SeventhFloorAreaExtension2.Text = objRdSAP2009Data.SeventhFloorAreaExtension2.ToString();
                    SeventhFloorHeightExtension2.Text = objRdSAP2009Data.SeventhFloorHeightExtension2.ToString();
                    SeventhFloorPerimeterExtension2.Text = objRdSAP2009Data.SeventhFloorPerimeterExtension2.ToString();
                    RoofFloorAreaExtension2.Text = objRdSAP2009Data.RoofFloorAreaExtension2.ToString();

                    GroundFloorAreaExtension3.Text = objRdSAP2009Data.GroundFloorAreaExtension3.ToString();
                    GroundFloorHeightExtension3.Text = objRdSAP2009Data.GroundFloorHeightExtension3.ToString();
                    GroundFloorPerimeterExtension3.Text = objRdSAP2009Data.GroundFloorPerimeterExtension3.ToString();
                    FirstFloorAreaExtension3.Text = objRdSAP2009Data.FirstFloorAreaExtension3.ToString();
                    FirstFloorHeightExtension3.Text = objRdSAP2009Data.FirstFloorHeightExtension3.ToString();
                    FirstFloorPerimeterExtension3.Text = objRdSAP2009Data.FirstFloorPerimeterExtension3.ToString();
                    SecondFloorAreaExtension3.Text = objRdSAP2009Data.SecondFloorAreaExtension3.ToString();
                    SecondFloorHeightExtension3.Text = objRdSAP2009Data.SecondFloorHeightExtension3.ToString();
                    SecondFloorPerimeterExtension3.Text = objRdSAP2009Data.SecondFloorPerimeterExtension3.ToString();
                    ThirdFloorAreaExtension3.Text = objRdSAP2009Data.ThirdFloorAreaExtension3.ToString();
                    ThirdFloorHeightExtension3.Text = objRdSAP2009Data.ThirdFloorHeightExtension3.ToString();
                    ThirdFloorPerimeterExtension3.Text = objRdSAP2009Data.ThirdFloorPerimeterExtension3.ToString();
                    FourthFloorAreaExtension3.Text = objRdSAP2009Data.FourthFloorAreaExtension3.ToString();
                    FourthFloorHeightExtension3.Text = objRdSAP2009Data.FourthFloorHeightExtension3.ToString();
                    FourthFloorPerimeterExtension3.Text = objRdSAP2009Data.FourthFloorPerimeterExtension3.ToString();
                    FifthFloorAreaExtension3.Text = objRdSAP2009Data.FifthFloorAreaExtension3.ToString();
                    FifthFloorHeightExtension3.Text = objRdSAP2009Data.FifthFloorHeightExtension3.ToString();
                    FifthFloorPerimeterExtension3.Text = objRdSAP2009Data.FifthFloorPerimeterExtension3.ToString();
                    SixthFloorAreaExtension3.Text = objRdSAP2009Data.SixthFloorAreaExtension3.ToString();
                    SixthFloorHeightExtension3.Text = objRdSAP2009Data.SixthFloorHeightExtension3.ToString();
                    SixthFloorPerimeterExtension3.Text = objRdSAP2009Data.SixthFloorPerimeterExtension3.ToString();
                    SeventhFloorAreaExtension3.Text = objRdSAP2009Data.SeventhFloorAreaExtension3.ToString();
                    SeventhFloorHeightExtension3.Text = objRdSAP2009Data.SeventhFloorHeightExtension3.ToString();
                    SeventhFloorPerimeterExtension3.Text = objRdSAP2009Data.SeventhFloorPerimeterExtension3.ToString();
                    RoofFloorAreaExtension3.Text = objRdSAP2009Data.RoofFloorAreaExtension3.ToString();

                    GroundFloorAreaExtension4.Text = objRdSAP2009Data.GroundFloorAreaExtension4.ToString();
                    GroundFloorHeightExtension4.Text = objRdSAP2009Data.GroundFloorHeightExtension4.ToString();
                    GroundFloorPerimeterExtension4.Text = objRdSAP2009Data.GroundFloorPerimeterExtension4.ToString();
                    FirstFloorAreaExtension4.Text = objRdSAP2009Data.FirstFloorAreaExtension4.ToString();
                    FirstFloorHeightExtension4.Text = objRdSAP2009Data.FirstFloorHeightExtension4.ToString();
                    FirstFloorPerimeterExtension4.Text = objRdSAP2009Data.FirstFloorPerimeterExtension4.ToString();
                    SecondFloorAreaExtension4.Text = objRdSAP2009Data.SecondFloorAreaExtension4.ToString();
                    SecondFloorHeightExtension4.Text = objRdSAP2009Data.SecondFloorHeightExtension4.ToString();
                    SecondFloorPerimeterExtension4.Text = objRdSAP2009Data.SecondFloorPerimeterExtension4.ToString();
                    ThirdFloorAreaExtension4.Text = objRdSAP2009Data.ThirdFloorAreaExtension4.ToString();
                    ThirdFloorHeightExtension4.Text = objRdSAP2009Data.ThirdFloorHeightExtension4.ToString();
                    ThirdFloorPerimeterExtension4.Text = objRdSAP2009Data.ThirdFloorPerimeterExtension4.ToString();
                    FourthFloorAreaExtension4.Text = objRdSAP2009Data.FourthFloorAreaExtension4.ToString();
                    FourthFloorHeightExtension4.Text = objRdSAP2009Data.FourthFloorHeightExtension4.ToString();
                    FourthFloorPerimeterExtension4.Text = objRdSAP2009Data.FourthFloorPerimeterExtension4.ToString();
                    FifthFloorAreaExtension4.Text = objRdSAP2009Data.FifthFloorAreaExtension4.ToString();
                    FifthFloorHeightExtension4.Text = objRdSAP2009Data.FifthFloorHeightExtension4.ToString();
                    FifthFloorPerimeterExtension4.Text = objRdSAP2009Data.FifthFloorPerimeterExtension4.ToString();
                    SixthFloorAreaExtension4.Text = objRdSAP2009Data.SixthFloorAreaExtension4.ToString();
                    SixthFloorHeightExtension4.Text = objRdSAP2009Data.SixthFloorHeightExtension4.ToString();
                    SixthFloorPerimeterExtension4.Text = objRdSAP2009Data.SixthFloorPerimeterExtension4.ToString();
                    SeventhFloorAreaExtension4.Text = objRdSAP2009Data.SeventhFloorAreaExtension4.ToString();
                    SeventhFloorHeightExtension4.Text = objRdSAP2009Data.SeventhFloorHeightExtension4.ToString();
                    SeventhFloorPerimeterExtension4.Text = objRdSAP2009Data.SeventhFloorPerimeterExtension4.ToString();
                    RoofFloorAreaExtension4.Text = objRdSAP2009Data.RoofFloorAreaExtension4.ToString();

                    // The title is set again here so the first heating page shows the table title
                    // after data loads.
                    BoilerTypeTitle.Text = "SAP 2009 Table 4b";

                    PrimaryHeatingType1.Text = objRdSAP2009Data.PrimaryHeatingType1;
                    PrimaryHeatingType2.Text = objRdSAP2009Data.PrimaryHeatingType2;
                    // The boiler source decides which fields make sense. If
                    // SAP2009.IsBoilerEfficiencySourceDatabase accepts the selected text, the
                    // product database manufacturer, model and version are shown and heating types
                    // 3 and 4 read "Not Applicable". Otherwise the reverse holds. Because the
                    // check reads BoilerSelect.Text, that box must be filled before the test.
                    BoilerSelect.Text = objRdSAP2009Data.BoilerSelect;
                    if (SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text))
                    {
                        BoilerManufacturer.Text = objRdSAP2009Data.BoilerManufacturer;
                        BoilerModel.Text = objRdSAP2009Data.BoilerModel;
                        BoilerVersion.Text = objRdSAP2009Data.BoilerVersion;
                        PrimaryHeatingType3.Text = "Not Applicable";
                        PrimaryHeatingType4.Text = "Not Applicable";
                    }
                    else
                    {
                        BoilerManufacturer.Text = "Not Applicable";
                        BoilerModel.Text = "Not Applicable";
                        BoilerVersion.Text = "Not Applicable";
                        PrimaryHeatingType3.Text = objRdSAP2009Data.PrimaryHeatingType3;
                        PrimaryHeatingType4.Text = objRdSAP2009Data.PrimaryHeatingType4;
                    }
                    // The remaining first-system fields are shown regardless of the boiler source.
                    PrimaryHeatingControlType.Text = objRdSAP2009Data.PrimaryHeatingControlType;
                    FlueType.Text = objRdSAP2009Data.FlueType;
                    FanAssistedPresent.Checked = objRdSAP2009Data.FanAssistedPresent;
                    PrimaryHeatingEmitterType.Text = objRdSAP2009Data.PrimaryHeatingEmitterType;
                    MeterType.Text = objRdSAP2009Data.MeterType;
                    MainsGasAvailable.Checked = objRdSAP2009Data.MainsGasAvailable;
                    NoOfOpenChimneys.Text = objRdSAP2009Data.NoOfOpenChimneys.ToString();

                    BoilerTypeTitle_2.Text = "SAP 2009 Table 4b";

                    // The second heating system uses the same source rule through BoilerSelect_2.
                    // It adds a DHW-only flag and a fraction, and its other fields carry the _2
                    // suffix.
                    PrimaryHeatingType1_2.Text = objRdSAP2009Data.PrimaryHeatingType1_2;
                    PrimaryHeatingType2_2.Text = objRdSAP2009Data.PrimaryHeatingType2_2;
                    BoilerSelect_2.Text = objRdSAP2009Data.BoilerSelect_2;
                    if (SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect_2.Text))
                    {
                        BoilerManufacturer_2.Text = objRdSAP2009Data.BoilerManufacturer_2;
                        BoilerModel_2.Text = objRdSAP2009Data.BoilerModel_2;
                        BoilerVersion_2.Text = objRdSAP2009Data.BoilerVersion_2;
                        PrimaryHeatingType3_2.Text = "Not Applicable";
                        PrimaryHeatingType4_2.Text = "Not Applicable";
                    }
                    else
                    {
                        BoilerManufacturer_2.Text = "Not Applicable";
                        BoilerModel_2.Text = "Not Applicable";
                        BoilerVersion_2.Text = "Not Applicable";
                        PrimaryHeatingType3_2.Text = objRdSAP2009Data.PrimaryHeatingType3_2;
                        PrimaryHeatingType4_2.Text = objRdSAP2009Data.PrimaryHeatingType4_2;
                    }
                    BoilerDHWOnly_2.Checked = objRdSAP2009Data.BoilerDHWOnly_2;
                    BoilerFraction_2.Text = objRdSAP2009Data.BoilerFraction_2.ToString();
                    PrimaryHeatingControlType_2.Text = objRdSAP2009Data.PrimaryHeatingControlType_2;
                    FlueType_2.Text = objRdSAP2009Data.FlueType_2;
                    FanAssistedPresent_2.Checked = objRdSAP2009Data.FanAssistedPresent_2;
                    PrimaryHeatingEmitterType_2.Text = objRdSAP2009Data.PrimaryHeatingEmitterType_2;

                    // Combined heat and power details: the fuel as text, and the heat efficiency,
                    // electrical efficiency and fraction as numbers.
                    CHPfuel.Text = objRdSAP2009Data.CHPFuel;
                    CHPHeatEfficiency.Text = objRdSAP2009Data.CHPHeatEfficiency.ToString();
                    CHPElectricalEfficiency.Text = objRdSAP2009Data.CHPElectricalEfficiency.ToString();
                    CHPFraction.Text = objRdSAP2009Data.CHPfraction.ToString();

                    MainsDistributionType.Text = objRdSAP2009Data.MainsDistributionType;

                    // Secondary heating is held in two type fields, with no efficiency fields
                    // shown here.
                    SecondaryHeatingType1.Text = objRdSAP2009Data.SecondaryHeatingType1;
                    SecondaryHeatingType2.Text = objRdSAP2009Data.SecondaryHeatingType2;
                    
                    WaterHeatingType.Text = objRdSAP2009Data.WaterHeatingType ;
                    
                    // Hot water details are all shown as stored, with no dependency between them
                    // in this method: immersion options, fuel, cylinder size and insulation,
                    // cylinder thermostat and the solar flag.
                    ElectricImmersionSeparateCylinder.Checked = objRdSAP2009Data.ElectricImmersionSeparateCylinder;
                    ElectricImmersionOffPeak.Checked = objRdSAP2009Data.ElectricImmersionOffPeak;
                    WaterHeatingFuel.Text = objRdSAP2009Data.WaterHeatingFuel;
                    CylinderSize.Text = objRdSAP2009Data.CylinderSize;
                    CylinderInsulationType.Text = objRdSAP2009Data.CylinderInsulationType;
                    CylinderInsulationThickness.Text = objRdSAP2009Data.CylinderInsulationThickness;
                    CylinderStatPresent.Checked = objRdSAP2009Data.CylinderStatPresent;
                    SolarHeatingPresent.Checked = objRdSAP2009Data.SolarHeatingPresent;
                    
                    // Settings for a separate hot-water-only source are displayed as stored:
                    // source, fuel, efficiencies, fraction, charging and distribution type.
                    DHWOnlySource.Text = objRdSAP2009Data.DHWOnlySource;
                    DHWOnlyFuel.Text = objRdSAP2009Data.DHWOnlyFuel;
                    DHWOnlyHeatEfficiency.Text = objRdSAP2009Data.DHWOnlyHeatEfficiency.ToString();
                    DHWOnlyFraction.Text = objRdSAP2009Data.DHWOnlyFraction.ToString();
                    DHWOnlyElectricalEfficiency.Text = objRdSAP2009Data.DHWOnlyElectricalEfficiency.ToString();
                    DHWOnlyCharging.Text = objRdSAP2009Data.DHWOnlyCharging;
                    DHWOnlyMainsDistributionType.Text = objRdSAP2009Data.DHWOnlyMainsDistributionType;
                    
                    // Lighting is shown as three numbers: total lights, the count of low energy
                    // lights, and their percentage.
                    NoOfLights.Text = objRdSAP2009Data.NoOfLights.ToString();
                    NoOfLEL.Text = objRdSAP2009Data.NoOfLEL.ToString();
                    LELpercentage.Text = objRdSAP2009Data.LELPercentage.ToString();

                    // Photovoltaic details are the present and known flags, power, angle,
                    // orientation, shading and percentage. They are all shown as stored, whether
                    // or not PV is present.
                    PVpresent.Checked = objRdSAP2009Data.PVpresent;
                    PVknown.Checked = objRdSAP2009Data.PVknown;
                    PVpower.Text = objRdSAP2009Data.PVpower.ToString();
                    PVangle.Text = objRdSAP2009Data.PVangle;
                    PVorientation.Text = objRdSAP2009Data.PVorientation;
                    PVshading.Text = objRdSAP2009Data.PVshading;
                    PVpercentage.Text = objRdSAP2009Data.PVpercentage.ToString();

                    WTPresent.Checked = objRdSAP2009Data.WTPresent;

                    FixedAirConditioningPresent.Checked = objRdSAP2009Data.FixedAirConditioningPresent;

                    // Conservatory fields: the height is a text value, while area and perimeter
                    // are numeric and shown through ToString.
                    ConservatoryType.Text = objRdSAP2009Data.ConservatoryType;
                    ConservatoryArea.Text = objRdSAP2009Data.ConservatoryArea.ToString();
                    ConservatoryPerimeter.Text = objRdSAP2009Data.ConservatoryPerimeter.ToString();
                    ConservatoryHeight.Text = objRdSAP2009Data.ConservatoryHeight;
                    ConservatoryDoubleGlazed.Checked = objRdSAP2009Data.ConservatoryDoubleGlazed;

                    // Block and corridor details: the type as text, then wall length, floor level
                    // and number of storeys as numbers.
                    BlockCorridorType.Text = objRdSAP2009Data.BlockCorridorType;
                    BlockWallLength.Text = objRdSAP2009Data.BlockWallLength.ToString();
                    BlockFloorLevel.Text = objRdSAP2009Data.BlockFloorLevel.ToString();
                    BlockNoOfStoreys.Text = objRdSAP2009Data.BlockNoOfStoreys.ToString();

                    Comments.Text = objRdSAP2009Data.Comments;
                    
                
                    #endregion

                    // Once every field has been filled, the context menu is put into Update mode
                    // and the controls are enabled. Both calls come after the data load, so they
                    // run only when assessment data was actually displayed.
                    contextMenuStripRdSAP2005_Mode(Utilities.EditMode.Update);
                    EnableControls();
                }

                #endregion

                // The control is made visible after both the manual path and the data path. It
                // stays as it was when the address was missing, when the code was not positive, or
                // when an exception was raised.
                this.Visible = true;
            }
            catch (Exception ex)
            {
                // Any failure in the try block is reported with the property code in the message
                // and is not thrown again, so the caller carries on.
                Utilities.HandleException("Unable to retrieve RdSAP 2009 Code '" + intPropertyCode + "'", ex);
            }
            finally
            {
                // Cleanup order: the cursor is restored, a reader that is still open is closed
                // through the same interface, and the SQL server object is disposed.
                // objSQLInterface is assigned before any reader exists, so it is set whenever the
                // reader check passes.
                Cursor.Current = Cursors.Default;
                if (objSQLReader != null && !objSQLReader.IsClosed)
                    objSQLInterface.sqlCloseDR(ref objSQLReader);
                objSQLServer.Dispose();
            }
        }
        #endregion
    }
} 
