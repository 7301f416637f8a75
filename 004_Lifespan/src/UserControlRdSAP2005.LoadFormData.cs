/*
 * Loads one property's RdSAP 2005 assessment from the database into this user control. The address
 * is read first and is required. Then the lodged-certificate record, the improvement measures and
 * a manual-insertion flag are fetched; these drive which group boxes, ratings and menu items
 * appear. A survey that was not inserted manually is read through the data-reduced query, and its
 * fields are copied control by control. One SQL server object and the wait cursor span the load
 * and are released in the finally block, and exceptions after the early code check are caught and
 * passed to Utilities.HandleException.
 */
using System;
using System.Data;
using System.Drawing;
using Font = System.Drawing.Font;
using System.Linq;
using System.Resources;
using System.Windows.Forms;
using Aspose.Cells;
using dotnetCHARTING.WinForms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using DataTable = System.Data.DataTable;
using System.Data.SqlClient;
using Aspose.Words;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    public partial class UserControlRdSAP2005 : UserControl
    {
        /// <summary>
        /// Entry point for showing a property. The argument is stored in the PropertyCode field
        /// before anything else, and later calls read it back through this.PropertyCode. The method
        /// fills controls from three sources: the address DAO, the lodged and improvement lookups,
        /// and the data-reduced survey reader. When it reaches the end without returning early or
        /// throwing, it makes the control visible.
        /// </summary>
        public void LoadFormData(int PropertyCode)
        {
            // Stored even when the value is zero or negative, so the field reflects the last
            // request whether or not it is loaded.
            this.PropertyCode = PropertyCode;
            // A code of zero or below returns here, before a connection is created, so no control
            // is cleared or filled and the cursor is not changed.
            if (PropertyCode <= 0)
                return;
            // This server object is passed to the address and lodged DAO calls only; the
            // improvement-measure and SqlInterface lookups below take no connection argument. The
            // finally block disposes it on every exit after this point.
            var sqlServer = Utilities.CreateSqlServer();
            try
            {
                var addressDao = new AddressDao();
                var myAddress = addressDao.SelectAddress(PropertyCode, sqlServer);
                // A null address stops the load with a message box. The return below still runs
                // the finally block, so the connection is disposed and the cursor reset.
                if (myAddress == null)
                {
                    MessageBox.Show(@"An error was encountered fetching the " +
                                    @"current property address, please ensure this address " +
                                    @"has not been recently deleted.", @"Address not found", MessageBoxButtons.OK,
                        MessageBoxIcon.Hand);
                    // Leaving here means no lodged, rating or survey controls are touched for this
                    // property, and Visible is not set.
                    return;
                }

                // Only the first address line and the postcode are shown; other address fields on
                // the returned object are not used here.
                Address1.Text = myAddress.Address1;
                Postcode.Text = myAddress.Postcode;


                var sap2005LodgedDao = new SAP2005lodgedDao();
                // Kept in a field rather than a local, so other members of the class can use the
                // lodged record for the current property after this call.
                SAP2005lodged = sap2005LodgedDao.SelectSapLodged(PropertyCode, sqlServer);
                var sap2005ImprovementMeasures = new SAP2005ImprovementMeasures();
                // Held in the sap2005improvements field. In this method its ratings are used only
                // on the manual-insertion path below; the data-reduced path fetches a second copy
                // of the measures.
                sap2005improvements = sap2005ImprovementMeasures.SelectSAP2005Improvements(this.PropertyCode);
                // This flag decides the two exclusive branches below. When true, only the manual
                // ratings block can run; when false, only the data-reduced survey block can run,
                // because its condition tests the negation first.
                var assessmentWasManuallyInserted = sap2005LodgedDao.AssessmentWasManuallyInserted(this.PropertyCode, sqlServer);
                // Without a lodged record the certificate fields, RRN styling and both group boxes
                // are left as they were, though the survey branch further down may still show
                // them.
                if (SAP2005lodged != null)
                {
                    // LodgedDate is nullable; when it has no value the date box keeps whatever
                    // text it already had.
                    if (SAP2005lodged.LodgedDate != null)
                    {
                        textBoxLodgedDate.Text = SAP2005lodged.LodgedDate.Value.ToLongDateString();
                    }

                    textBoxRRN.Text = SAP2005lodged.RRN;
                    // The RRN label is turned blue and underlined only once a lodged record with
                    // an RRN text has been found, giving it a link-like look.
                    labelRRN.ForeColor = Color.Blue;
                    labelRRN.Font = new Font(labelRRN.Font, FontStyle.Underline);
                    // First and last names are joined by a single space, so two empty names
                    // produce a single space rather than an empty box.
                    textBoxName.Text = SAP2005lodged.FirstName + " " + SAP2005lodged.LastName;
                    textBoxCertificateNumber.Text = SAP2005lodged.CertificateNumber;
                    // Showing the panel and the second group box here lets a lodged certificate be
                    // displayed even when no data-reduced survey exists.
                    groupBox2.Visible = true;
                    RdSAP2005Panel.Visible = true;

                    // Both conditions must hold. RatingsWereManuallyUpdated is called only when
                    // the assessment was manually inserted, because && short-circuits, and it
                    // takes only the property code.
                    if (assessmentWasManuallyInserted && sap2005LodgedDao.RatingsWereManuallyUpdated(this.PropertyCode))
                    {
                        groupBox1.Visible = true;

                        // Each rating box is filled only when its matching numeric value is above
                        // zero; a zero or negative value leaves the box unchanged. The rating
                        // property, not the number, is what gets displayed.
                        if (sap2005improvements.Current_SAPvalue > 0)
                            RdSAP2005_SAPCurrent.Text = sap2005improvements.Current_SAPrating.ToString();
                        if (sap2005improvements.Potential_SAPvalue > 0)
                            RdSAP2005_SAPPotential.Text = sap2005improvements.Potential_SAPrating.ToString();
                        if (sap2005improvements.Current_EIvalue > 0)
                            RdSAP2005_EICurrent.Text = sap2005improvements.Current_EIrating.ToString();
                        if (sap2005improvements.Potential_EIvalue > 0)
                            RdSAP2005_EIPotential.Text = sap2005improvements.Potential_EIrating.ToString();
                    }
                }

                // Hidden by default for every property. It is shown again only when the
                // data-reduced branch finds improvement measures.
                ToolStripMenuItemEPCReport.Visible = false;

                // The finally block resets the cursor to the default, including when an exception
                // is caught.
                Cursor.Current = Cursors.WaitCursor;

                //Clear...
                SAP2005DataReduced = null;
                // Opened by sqlOpenDR through the ref parameter and closed in the inner finally
                // block after the survey object has been built from it.
                SqlDataReader dataReader = null;

                // Set up the SQL interface
                SAP2005SqlInterface sapSql = new SAP2005SqlInterface();
                // A filter clause built from the integer code, such as "PropertyCode = 1234",
                // passed as the condition argument of sqlOpenDR.
                string condition = @"PropertyCode = " + PropertyCode;


                var oSAP2005_improvements = new SAP2005ImprovementMeasures();
                var SAP2005WS = new SAP2005WS();
                // The measures are fetched again into a new SAP2005WS wrapper. This copy is the
                // one used for the tab rebuild, the EPC menu and the rounded values in the branch
                // below.
                SAP2005WS.SAP2005ImprovementsWS = oSAP2005_improvements.SelectSAP2005Improvements(this.PropertyCode);
               
                // get SAP object from database
                if (!assessmentWasManuallyInserted && sapSql.sqlOpenDR(ref dataReader, "983 RdSAP2005-Surveys - Energy Survey - Data Reduced", "",
                    condition))
                {
                    // Reached only when the assessment was not inserted manually and sqlOpenDR
                    // reports success; otherwise the reader is never opened and none of the survey
                    // controls below are written.
                    RdSAP2005Panel.Visible = true;
                    InputTabControl.Visible = true;
                    groupBox1.Visible = true;
                    groupBox2.Visible = true;

                    // The inner try/finally makes sure the reader is closed even if building the
                    // survey object throws. The exception itself still reaches the outer catch.
                    try
                    {
                        // The whole survey is materialised into SAP2005DataReduced before the
                        // reader is closed, so every control assignment below reads from this
                        // object and not from the reader.
                        SAP2005DataReduced = SAP2005.SAP2005DataReduced_Return(dataReader);
                    }
                    finally
                    {
                        sapSql.sqlCloseDR(ref dataReader);
                    }


                    #region FormatTabImprovementMeasures
                    // Measures present means the tabs are rebuilt and the EPC report is offered.
                    // Without them, the edit-measures menu item is disabled and the existing tab
                    // pages are left unchanged.
                    if (SAP2005WS.SAP2005ImprovementsWS != null)
                    {
                         // Because SAP2005 might have been imported from an XML,
                        // Lodgement has not taken place which means pages may have
                        // been removed incorrectly by the scheme selection part of the Survey screen form the page index!
                        // To counteract this, we know the full list of page names
                        // that we use, so remove the pages and re-add in fixed order!
                        InputTabControl.TabPages.Clear();
                    // Controls.Add appends, so the order of these calls is the tab order. The
                    // improvement tab goes first, followed by TabPage1 to TabPage17, which gives
                    // 18 pages in total; the tab restore below relies on that count.
                    InputTabControl.Controls.Add(tabPageImprovementMeasures);
                        InputTabControl.Controls.Add(TabPage1);
                        InputTabControl.Controls.Add(TabPage2);
                        InputTabControl.Controls.Add(TabPage3);
                        InputTabControl.Controls.Add(TabPage4);
                        InputTabControl.Controls.Add(TabPage5);
                        InputTabControl.Controls.Add(TabPage6);
                        InputTabControl.Controls.Add(TabPage7);
                        InputTabControl.Controls.Add(TabPage8);
                        InputTabControl.Controls.Add(TabPage9);
                        InputTabControl.Controls.Add(TabPage10);
                        InputTabControl.Controls.Add(TabPage11);
                        InputTabControl.Controls.Add(TabPage12);
                        InputTabControl.Controls.Add(TabPage13);
                        InputTabControl.Controls.Add(TabPage14);
                        InputTabControl.Controls.Add(TabPage15);
                        InputTabControl.Controls.Add(TabPage16);
                        InputTabControl.Controls.Add(TabPage17);
                        #endregion

                        // Assigned before load_Improvement_Data is called, so the field already
                        // holds this property's wrapper when that method runs.
                        SAP2005WSEdit = SAP2005WS;
                        load_Improvement_Data();
                        // This is the only place in the method that makes the EPC report menu item
                        // visible again after it was hidden above.
                        ToolStripMenuItemEPCReport.Visible = true;
                        // The four values are shown rounded to two decimals, for example 67.456
                        // becomes "67.46". These are numeric values, unlike the rating properties
                        // shown on the manual path, which cannot run in the same call.
                        RdSAP2005_SAPCurrent.Text = Math.Round(SAP2005WS.SAP2005ImprovementsWS.Current_SAPvalue, 2).ToString();
                        RdSAP2005_EICurrent.Text = Math.Round(SAP2005WS.SAP2005ImprovementsWS.Current_EIvalue, 2).ToString();
                        RdSAP2005_SAPPotential.Text = Math.Round(SAP2005WS.SAP2005ImprovementsWS.Potential_SAPvalue, 2).ToString();
                        RdSAP2005_EIPotential.Text = Math.Round(SAP2005WS.SAP2005ImprovementsWS.Potential_EIvalue, 2).ToString();
                    }
                    else
                    {
                        // Without improvement measures, editing them through the menu is turned
                        // off. Nothing in this method turns it back on for a later property.
                        toolStripMenuItemEditSAP2005ImprovementMeasures.Enabled = false;
                    }
                    #region OpenLastSelectedTabIndex
                    // The saved index is used only when it does not exceed the last page index;
                    // otherwise the current selection is kept.
                    if (LastSelectedTabIndex <= InputTabControl.TabPages.Count - 1)
                    {
                        // A count of 18 means the improvement tab was inserted at the front,
                        // shifting every other page one place right. The index is increased to
                        // compensate, so a saved index of 3 selects page 4.
                        if (InputTabControl.TabPages.Count == 18)
                        {
                            LastSelectedTabIndex++;
                        }

                        InputTabControl.SelectedIndex = LastSelectedTabIndex;
                    }
                    #endregion

                    #region LoadData
                    // The survey date is converted through its string form into a nullable
                    // DateTime; a value that does not convert leaves the box empty.
                    var date = Lifespan.Common.ConvertAdapter.ToNullableDateTime(SAP2005DataReduced.SurveyDate.ToString());

                    // Only the date part is shown. The "yyy" specifier prints at least three year
                    // digits, so 5 March 2009 appears as "05/03/2009".
                    if (date != null) SurveyDate.Text = date.Value.Date.ToString("dd/MM/yyy");
                    else SurveyDate.Text = string.Empty;

                    // From here the survey object is copied into controls field by field. String
                    // fields go straight into Text, numeric fields through ToString, which uses
                    // the current culture, and boolean fields into Checked.
                    RegionComboBox.Text = SAP2005DataReduced.Region;

                    // The clone type is shown with a fixed "Current Status: " prefix.
                    labelCloneType.Text = @"Current Status: " + SAP2005DataReduced.GetCloneType;

                    DwellingType1.Text = SAP2005DataReduced.DwellingType1;
                    DwellingType2.Text = SAP2005DataReduced.DwellingType2;

                    BasementPresent.Checked = SAP2005DataReduced.BasementPresent;

                    VentilationType.Text = SAP2005DataReduced.VentilationType;

                    NoOfRooms.Text = SAP2005DataReduced.NoOfRooms.ToString();
                    NoOfHeatedRooms.Text = SAP2005DataReduced.NoOfHeatedRooms.ToString();

                    // The ten addenda values are handed over in order from 1 to 10 to LoadAddenda,
                    // which places them on the form.
                    LoadAddenda(SAP2005DataReduced.Addenda1, SAP2005DataReduced.Addenda2, SAP2005DataReduced.Addenda3,
                        SAP2005DataReduced.Addenda4, SAP2005DataReduced.Addenda5, SAP2005DataReduced.Addenda6,
                        SAP2005DataReduced.Addenda7, SAP2005DataReduced.Addenda8, SAP2005DataReduced.Addenda9, SAP2005DataReduced.Addenda10);

                    AgeBandMain.Text = SAP2005DataReduced.AgeBandMain;
                    NoOfStoreys.Text = SAP2005DataReduced.NoOfStoreys.ToString();

                    WallConstructionMain.Text = SAP2005DataReduced.WallConstructionMain;
                    WallInsulationMain.Text = SAP2005DataReduced.WallInsulationMain;

                    WallLocationAlt.Text = SAP2005DataReduced.WallLocationAlt;
                    WallConstructionAlt.Text = SAP2005DataReduced.WallConstructionAlt;
                    WallInsulationAlt.Text = SAP2005DataReduced.WallInsulationAlt;
                    // The alternative wall's area is numeric; the location, construction and
                    // insulation above it are text.
                    WallAreaAlt.Text = SAP2005DataReduced.WallAreaAlt.ToString();

                    RoofConstructionMain.Text = SAP2005DataReduced.RoofConstructionMain;
                    RoofInsulationTypeMain.Text = SAP2005DataReduced.RoofInsulationTypeMain;
                    RoofInsulationThicknessMain.Text = SAP2005DataReduced.RoofInsulationThicknessMain;

                    AgeBandRoof.Text = SAP2005DataReduced.AgeBandRoof;

                    AgeBandExtension.Text = SAP2005DataReduced.AgeBandExtension;
                    NoOfStoreysExtension.Text = SAP2005DataReduced.NoOfStoreysExtension.ToString();
                    WallConstructionExtension.Text = SAP2005DataReduced.WallConstructionExtension;
                    WallInsulationExtension.Text = SAP2005DataReduced.WallInsulationExtension;

                    RoofConstructionExtension.Text = SAP2005DataReduced.RoofConstructionExtension;
                    RoofInsulationTypeExtension.Text = SAP2005DataReduced.RoofInsulationTypeExtension;
                    RoofInsulationThicknessExtension.Text = SAP2005DataReduced.RoofInsulationThicknessExtension;
                    AgeBandRoofExtension.Text = SAP2005DataReduced.AgeBandRoofExtension;

                    AgeBandExtension2.Text = SAP2005DataReduced.AgeBandExtension2;
                    NoOfStoreysExtension2.Text = SAP2005DataReduced.NoOfStoreysExtension2.ToString();
                    WallConstructionExtension2.Text = SAP2005DataReduced.WallConstructionExtension2;
                    WallInsulationExtension2.Text = SAP2005DataReduced.WallInsulationExtension2;

                    RoofConstructionExtension2.Text = SAP2005DataReduced.RoofConstructionExtension2;
                    RoofInsulationTypeExtension2.Text = SAP2005DataReduced.RoofInsulationTypeExtension2;
                    RoofInsulationThicknessExtension2.Text = SAP2005DataReduced.RoofInsulationThicknessExtension2;
                    AgeBandRoofExtension2.Text = SAP2005DataReduced.AgeBandRoofExtension2;

                    WindowAreaMain.Text = SAP2005DataReduced.WindowAreaMain;
                    DoubleGlazingPercentageMain.Text = SAP2005DataReduced.DoubleGlazingPercentageMain.ToString();
                    DoubleGlazingInstalledMain.Text = SAP2005DataReduced.DoubleGlazingInstalledMain;

                    // Twelve window slots map one to one, by number, onto location, type, area and
                    // rooflight controls in the blocks that follow.
                    WindowLocation1.Text = SAP2005DataReduced.WindowLocation1;
                    WindowLocation2.Text = SAP2005DataReduced.WindowLocation2;
                    WindowLocation3.Text = SAP2005DataReduced.WindowLocation3;
                    WindowLocation4.Text = SAP2005DataReduced.WindowLocation4;
                    WindowLocation5.Text = SAP2005DataReduced.WindowLocation5;
                    WindowLocation6.Text = SAP2005DataReduced.WindowLocation6;
                    WindowLocation7.Text = SAP2005DataReduced.WindowLocation7;
                    WindowLocation8.Text = SAP2005DataReduced.WindowLocation8;
                    WindowLocation9.Text = SAP2005DataReduced.WindowLocation9;
                    WindowLocation10.Text = SAP2005DataReduced.WindowLocation10;
                    WindowLocation11.Text = SAP2005DataReduced.WindowLocation11;
                    WindowLocation12.Text = SAP2005DataReduced.WindowLocation12;

                    WindowType1.Text = SAP2005DataReduced.WindowType1;
                    WindowType2.Text = SAP2005DataReduced.WindowType2;
                    WindowType3.Text = SAP2005DataReduced.WindowType3;
                    WindowType4.Text = SAP2005DataReduced.WindowType4;
                    WindowType5.Text = SAP2005DataReduced.WindowType5;
                    WindowType6.Text = SAP2005DataReduced.WindowType6;
                    WindowType7.Text = SAP2005DataReduced.WindowType7;
                    WindowType8.Text = SAP2005DataReduced.WindowType8;
                    WindowType9.Text = SAP2005DataReduced.WindowType9;
                    WindowType10.Text = SAP2005DataReduced.WindowType10;
                    WindowType11.Text = SAP2005DataReduced.WindowType11;
                    WindowType12.Text = SAP2005DataReduced.WindowType12;

                    // Window areas are numbers converted to text; window types and locations above
                    // are already strings.
                    WindowArea1.Text = SAP2005DataReduced.WindowArea1.ToString();
                    WindowArea2.Text = SAP2005DataReduced.WindowArea2.ToString();
                    WindowArea3.Text = SAP2005DataReduced.WindowArea3.ToString();
                    WindowArea4.Text = SAP2005DataReduced.WindowArea4.ToString();
                    WindowArea5.Text = SAP2005DataReduced.WindowArea5.ToString();
                    WindowArea6.Text = SAP2005DataReduced.WindowArea6.ToString();
                    WindowArea7.Text = SAP2005DataReduced.WindowArea7.ToString();
                    WindowArea8.Text = SAP2005DataReduced.WindowArea8.ToString();
                    WindowArea9.Text = SAP2005DataReduced.WindowArea9.ToString();
                    WindowArea10.Text = SAP2005DataReduced.WindowArea10.ToString();
                    WindowArea11.Text = SAP2005DataReduced.WindowArea11.ToString();
                    WindowArea12.Text = SAP2005DataReduced.WindowArea12.ToString();

                    // Each rooflight flag is shown as a checkbox for the window slot with the same
                    // number.
                    Rooflight1.Checked = SAP2005DataReduced.Rooflight1;
                    Rooflight2.Checked = SAP2005DataReduced.Rooflight2;
                    Rooflight3.Checked = SAP2005DataReduced.Rooflight3;
                    Rooflight4.Checked = SAP2005DataReduced.Rooflight4;
                    Rooflight5.Checked = SAP2005DataReduced.Rooflight5;
                    Rooflight6.Checked = SAP2005DataReduced.Rooflight6;
                    Rooflight7.Checked = SAP2005DataReduced.Rooflight7;
                    Rooflight8.Checked = SAP2005DataReduced.Rooflight8;
                    Rooflight9.Checked = SAP2005DataReduced.Rooflight9;
                    Rooflight10.Checked = SAP2005DataReduced.Rooflight10;
                    Rooflight11.Checked = SAP2005DataReduced.Rooflight11;
                    Rooflight12.Checked = SAP2005DataReduced.Rooflight12;

                    // The floor dimensions below are numeric. The main dwelling has basement,
                    // ground to seventh floor and roof entries, each with area, height and
                    // perimeter, except the roof, which has area only.
                    DimensionType.Text = SAP2005DataReduced.DimensionType;
                    BasementFloorArea.Text = SAP2005DataReduced.BasementFloorArea.ToString();
                    BasementFloorHeight.Text = SAP2005DataReduced.BasementFloorHeight.ToString();
                    BasementFloorPerimeter.Text = SAP2005DataReduced.BasementFloorPerimeter.ToString();

                    GroundFloorArea.Text = SAP2005DataReduced.GroundFloorArea.ToString();
                    GroundFloorHeight.Text = SAP2005DataReduced.GroundFloorHeight.ToString();
                    GroundFloorPerimeter.Text = SAP2005DataReduced.GroundFloorPerimeter.ToString();

                    FirstFloorArea.Text = SAP2005DataReduced.FirstFloorArea.ToString();
                    FirstFloorHeight.Text = SAP2005DataReduced.FirstFloorHeight.ToString();
                    FirstFloorPerimeter.Text = SAP2005DataReduced.FirstFloorPerimeter.ToString();

                    SecondFloorArea.Text = SAP2005DataReduced.SecondFloorArea.ToString();
                    SecondFloorHeight.Text = SAP2005DataReduced.SecondFloorHeight.ToString();
                    SecondFloorPerimeter.Text = SAP2005DataReduced.SecondFloorPerimeter.ToString();

                    ThirdFloorArea.Text = SAP2005DataReduced.ThirdFloorArea.ToString();
                    ThirdFloorHeight.Text = SAP2005DataReduced.ThirdFloorHeight.ToString();
                    ThirdFloorPerimeter.Text = SAP2005DataReduced.ThirdFloorPerimeter.ToString();

                    FourthFloorArea.Text = SAP2005DataReduced.FourthFloorArea.ToString();
                    FourthFloorHeight.Text = SAP2005DataReduced.FourthFloorHeight.ToString();
                    FourthFloorPerimeter.Text = SAP2005DataReduced.FourthFloorPerimeter.ToString();

                    FifthFloorArea.Text = SAP2005DataReduced.FifthFloorArea.ToString();
                    FifthFloorHeight.Text = SAP2005DataReduced.FifthFloorHeight.ToString();
                    FifthFloorPerimeter.Text = SAP2005DataReduced.FifthFloorPerimeter.ToString();

                    SixthFloorArea.Text = SAP2005DataReduced.SixthFloorArea.ToString();
                    SixthFloorHeight.Text = SAP2005DataReduced.SixthFloorHeight.ToString();
                    SixthFloorPerimeter.Text = SAP2005DataReduced.SixthFloorPerimeter.ToString();

                    SeventhFloorArea.Text = SAP2005DataReduced.SeventhFloorArea.ToString();
                    SeventhFloorHeight.Text = SAP2005DataReduced.SeventhFloorHeight.ToString();
                    SeventhFloorPerimeter.Text = SAP2005DataReduced.SeventhFloorPerimeter.ToString();

                    RoofFloorArea.Text = SAP2005DataReduced.RoofFloorArea.ToString();

                    // The first extension repeats the main dwelling's floor layout from ground to
                    // seventh floor, without a basement.
                    GroundFloorAreaExtension.Text = SAP2005DataReduced.GroundFloorAreaExtension.ToString();
                    GroundFloorHeightExtension.Text = SAP2005DataReduced.GroundFloorHeightExtension.ToString();
                    GroundFloorPerimeterExtension.Text = SAP2005DataReduced.GroundFloorPerimeterExtension.ToString();

                    FirstFloorAreaExtension.Text = SAP2005DataReduced.FirstFloorAreaExtension.ToString();
                    FirstFloorHeightExtension.Text = SAP2005DataReduced.FirstFloorHeightExtension.ToString();
                    FirstFloorPerimeterExtension.Text = SAP2005DataReduced.FirstFloorPerimeterExtension.ToString();

                    SecondFloorAreaExtension.Text = SAP2005DataReduced.SecondFloorAreaExtension.ToString();
                    SecondFloorHeightExtension.Text = SAP2005DataReduced.SecondFloorHeightExtension.ToString();
                    SecondFloorPerimeterExtension.Text = SAP2005DataReduced.SecondFloorPerimeterExtension.ToString();

                    ThirdFloorAreaExtension.Text = SAP2005DataReduced.ThirdFloorAreaExtension.ToString();
                    ThirdFloorHeightExtension.Text = SAP2005DataReduced.ThirdFloorHeightExtension.ToString();
                    ThirdFloorPerimeterExtension.Text = SAP2005DataReduced.ThirdFloorPerimeterExtension.ToString();

                    FourthFloorAreaExtension.Text = SAP2005DataReduced.FourthFloorAreaExtension.ToString();
                    FourthFloorHeightExtension.Text = SAP2005DataReduced.FourthFloorHeightExtension.ToString();
                    FourthFloorPerimeterExtension.Text = SAP2005DataReduced.FourthFloorPerimeterExtension.ToString();

                    FifthFloorAreaExtension.Text = SAP2005DataReduced.FifthFloorAreaExtension.ToString();
                    FifthFloorHeightExtension.Text = SAP2005DataReduced.FifthFloorHeightExtension.ToString();
                    FifthFloorPerimeterExtension.Text = SAP2005DataReduced.FifthFloorPerimeterExtension.ToString();

                    SixthFloorAreaExtension.Text = SAP2005DataReduced.SixthFloorAreaExtension.ToString();
                    SixthFloorHeightExtension.Text = SAP2005DataReduced.SixthFloorHeightExtension.ToString();
                    SixthFloorPerimeterExtension.Text = SAP2005DataReduced.SixthFloorPerimeterExtension.ToString();

                    SeventhFloorAreaExtension.Text = SAP2005DataReduced.SeventhFloorAreaExtension.ToString();
                    SeventhFloorHeightExtension.Text = SAP2005DataReduced.SeventhFloorHeightExtension.ToString();
                    SeventhFloorPerimeterExtension.Text = SAP2005DataReduced.SeventhFloorPerimeterExtension.ToString();

                    RoofFloorAreaExtension.Text = SAP2005DataReduced.RoofFloorAreaExtension.ToString();

                    // The second extension uses the same layout as the first, with the suffix 2.
                    GroundFloorAreaExtension2.Text = SAP2005DataReduced.GroundFloorAreaExtension2.ToString();
                    GroundFloorHeightExtension2.Text = SAP2005DataReduced.GroundFloorHeightExtension2.ToString();
                    GroundFloorPerimeterExtension2.Text = SAP2005DataReduced.GroundFloorPerimeterExtension2.ToString();

                    FirstFloorAreaExtension2.Text = SAP2005DataReduced.FirstFloorAreaExtension2.ToString();
                    FirstFloorHeightExtension2.Text = SAP2005DataReduced.FirstFloorHeightExtension2.ToString();
                    FirstFloorPerimeterExtension2.Text = SAP2005DataReduced.FirstFloorPerimeterExtension2.ToString();

                    SecondFloorAreaExtension2.Text = SAP2005DataReduced.SecondFloorAreaExtension2.ToString();
                    SecondFloorHeightExtension2.Text = SAP2005DataReduced.SecondFloorHeightExtension2.ToString();
                    SecondFloorPerimeterExtension2.Text = SAP2005DataReduced.SecondFloorPerimeterExtension2.ToString();

                    ThirdFloorAreaExtension2.Text = SAP2005DataReduced.ThirdFloorAreaExtension2.ToString();
                    ThirdFloorHeightExtension2.Text = SAP2005DataReduced.ThirdFloorHeightExtension2.ToString();
                    ThirdFloorPerimeterExtension2.Text = SAP2005DataReduced.ThirdFloorPerimeterExtension2.ToString();

                    FourthFloorAreaExtension2.Text = SAP2005DataReduced.FourthFloorAreaExtension2.ToString();
                    FourthFloorHeightExtension2.Text = SAP2005DataReduced.FourthFloorHeightExtension2.ToString();
                    FourthFloorPerimeterExtension2.Text = SAP2005DataReduced.FourthFloorPerimeterExtension2.ToString();

                    FifthFloorAreaExtension2.Text = SAP2005DataReduced.FifthFloorAreaExtension2.ToString();
                    FifthFloorHeightExtension2.Text = SAP2005DataReduced.FifthFloorHeightExtension2.ToString();
                    FifthFloorPerimeterExtension2.Text = SAP2005DataReduced.FifthFloorPerimeterExtension2.ToString();

                    SixthFloorAreaExtension2.Text = SAP2005DataReduced.SixthFloorAreaExtension2.ToString();
                    SixthFloorHeightExtension2.Text = SAP2005DataReduced.SixthFloorHeightExtension2.ToString();
                    SixthFloorPerimeterExtension2.Text = SAP2005DataReduced.SixthFloorPerimeterExtension2.ToString();

                    SeventhFloorAreaExtension2.Text = SAP2005DataReduced.SeventhFloorAreaExtension2.ToString();
                    SeventhFloorHeightExtension2.Text = SAP2005DataReduced.SeventhFloorHeightExtension2.ToString();
                    SeventhFloorPerimeterExtension2.Text = SAP2005DataReduced.SeventhFloorPerimeterExtension2.ToString();

                    RoofFloorAreaExtension2.Text = SAP2005DataReduced.RoofFloorAreaExtension2.ToString();

                    // A fixed title, not read from the survey data.
                    BoilerTypeTitle.Text = "SAP 2005 Table 4b";
                    PrimaryHeatingType1.Text = SAP2005DataReduced.PrimaryHeatingType1;
                    // The value written here from PrimaryHeatingType2 is replaced later in this
                    // block by PrimaryHeatingType2RDSAP, so that property is what the control ends
                    // up showing.
                    PrimaryHeatingType2RDSAP.Text = SAP2005DataReduced.PrimaryHeatingType2;
                    CHPfuel.Text = SAP2005DataReduced.CHPFuel;
                    // Must be set before the test below, because that test reads BoilerSelect.Text
                    // rather than the survey object.
                    BoilerSelect.Text = SAP2005DataReduced.BoilerSelect;

                    // Decides which boiler fields apply. A database-sourced selection shows
                    // manufacturer, model and version and marks heating types 3 and 4 as not
                    // applicable. Any other selection does the reverse. Efficiency is shown in
                    // both cases.
                    if (SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text))
                    {
                        BoilerManufacturer.Text = SAP2005DataReduced.BoilerManufacturer;
                        BoilerModel.Text = SAP2005DataReduced.BoilerModel;
                        BoilerVersion.Text = SAP2005DataReduced.BoilerVersion;
                        BoilerEfficiency.Text = SAP2005DataReduced.BoilerEfficiency.ToString();

                        PrimaryHeatingType3.Text = "Not Applicable";
                        PrimaryHeatingType4.Text = "Not Applicable";
                    }
                    else
                    {
                        BoilerManufacturer.Text = "Not Applicable";
                        BoilerModel.Text = "Not Applicable";
                        BoilerVersion.Text = "Not Applicable";
                        // Efficiency is copied on both branches; only the manufacturer, model and
                        // version boxes are replaced by "Not Applicable".
                        BoilerEfficiency.Text = SAP2005DataReduced.BoilerEfficiency.ToString();

                        // Heating types 3 and 4 carry real values only when the boiler is not
                        // sourced from the database.
                        PrimaryHeatingType3.Text = SAP2005DataReduced.PrimaryHeatingType3;
                        PrimaryHeatingType4.Text = SAP2005DataReduced.PrimaryHeatingType4;
                    }

                    PrimaryHeatingControlType.Text = SAP2005DataReduced.PrimaryHeatingControlType;
                    NoOfOpenChimneys.Text = SAP2005DataReduced.NoOfOpenChimneys.ToString();
                    FlueType.Text = SAP2005DataReduced.FlueType;
                    FanAssistedPresent.Checked = SAP2005DataReduced.FanAssistedPresent;
                    PrimaryHeatingEmitterType.Text = SAP2005DataReduced.PrimaryHeatingEmitterType;
                    MeterType.Text = SAP2005DataReduced.MeterType;
                    MainsGasAvailable.Checked = SAP2005DataReduced.MainsGasAvailable;
                    MainsDistributionType.Text = SAP2005DataReduced.MainsDistributionType;
                    // The combined heat and power fraction and efficiencies are numbers, converted
                    // with the current culture like the other numeric fields.
                    CHPFraction.Text = SAP2005DataReduced.CHPfraction.ToString();
                    CHPElectricalEfficiency.Text = SAP2005DataReduced.CHPElectricalEfficiency.ToString();
                    CHPHeatEfficiency.Text = SAP2005DataReduced.CHPHeatEfficiency.ToString();

                    SecondaryHeatingType1.Text = SAP2005DataReduced.SecondaryHeatingType1;
                    SecondaryHeatingType2.Text = SAP2005DataReduced.SecondaryHeatingType2;

                    // This box is also overwritten later from WaterHeatingTypeRDSAP, which is the
                    // value that remains displayed.
                    WaterHeatingTypeRDSAP.Text = SAP2005DataReduced.WaterHeatingType;
                    CylinderSize.Text = SAP2005DataReduced.CylinderSize;
                    CylinderInsulationType.Text = SAP2005DataReduced.CylinderInsulationType;
                    CylinderInsulationThickness.Text = SAP2005DataReduced.CylinderInsulationThickness;
                    CylinderStatPresent.Checked = SAP2005DataReduced.CylinderStatPresent;

                    SolarHeatingPresent.Checked = SAP2005DataReduced.SolarHeatingPresent;
                    LELpercentage.Text = SAP2005DataReduced.LELPercentage.ToString();

                    PVpresent.Checked = SAP2005DataReduced.PVPresent;
                    PVpercentage.Text = SAP2005DataReduced.PVPercentage.ToString();

                    ConservatoryArea.Text = SAP2005DataReduced.ConservatoryArea.ToString();
                    ConservatoryPerimeter.Text = SAP2005DataReduced.ConservatoryPerimeter.ToString();
                    ConservatoryHeight.Text = SAP2005DataReduced.ConservatoryHeight;
                    ConservatoryDoubleGlazed.Checked = SAP2005DataReduced.ConservatoryDoubleGlazed;

                    // Block fields describe the building containing the dwelling. Wall length,
                    // floor level and storey count are numeric; corridor and floor type are text.
                    BlockCorridorType.Text = SAP2005DataReduced.BlockCorridorType;
                    BlockWallLength.Text = SAP2005DataReduced.BlockWallLength.ToString();
                    BlockFloorLevel.Text = SAP2005DataReduced.BlockFloorLevel.ToString();
                    BlockNoOfStoreys.Text = SAP2005DataReduced.BlockNoOfStoreys.ToString();
                    BlockFloorType.Text = SAP2005DataReduced.BlockFloorType;

                    // Heating and fuel codes are numeric survey values shown as text here.
                    HeatingCodePrimary.Text = SAP2005DataReduced.HeatingCodePrimary.ToString();
                    FuelCodePrimary.Text = SAP2005DataReduced.FuelCodePrimary.ToString();
                    HeatingCodeControls.Text = SAP2005DataReduced.HeatingCodeControls.ToString();
                    HeatingCodeSecondary.Text = SAP2005DataReduced.HeatingCodeSecondary.ToString();
                    FuelCodeSecondary.Text = SAP2005DataReduced.FuelCodeSecondary.ToString();
                    HeatingCodeWater.Text = SAP2005DataReduced.HeatingCodeWater.ToString();
                    FuelCodeWater.Text = SAP2005DataReduced.FuelCodeWater.ToString();
                    WaterHeatingFuel.Text = SAP2005DataReduced.WaterHeatingFuel;
                    Comments.Text = SAP2005DataReduced.Comments;
                    TransactionType.Text = SAP2005DataReduced.TransactionType;
                    // ConservatoryType is assigned again near the end of the block from the same
                    // property, so both writes give the same text.
                    ConservatoryType.Text = SAP2005DataReduced.ConservatoryType;
                    TerrainType.Text = SAP2005DataReduced.TerrainType;
                    WTPresent.Checked = SAP2005DataReduced.WTPresent;
                    BasementFloorInsulation.Text = SAP2005DataReduced.BasementFloorInsulation;
                    GroundFloorConstruction.Text = SAP2005DataReduced.GroundFloorConstruction;
                    GroundFloorInsulation.Text = SAP2005DataReduced.GroundFloorInsulation;
                    GroundFloorConstructionExtension.Text = SAP2005DataReduced.GroundFloorConstructionExtension;
                    GroundFloorInsulationExtension.Text = SAP2005DataReduced.GroundFloorInsulationExtension;
                    GroundFloorConstructionExtension2.Text = SAP2005DataReduced.GroundFloorConstructionExtension2;
                    GroundFloorInsulationExtension2.Text = SAP2005DataReduced.GroundFloorInsulationExtension2;
                    // Rooms-in-roof insulation follows the same pattern of main, extension and
                    // second extension as the walls and roofs.
                    RoomsInRoofInsulationTypeMain.Text = SAP2005DataReduced.RoomsInRoofInsulationTypeMain;
                    RoomsInRoofInsulationThicknessMain.Text =
                        SAP2005DataReduced.RoomsInRoofInsulationThicknessMain;
                    RoomsInRoofInsulationTypeExtension.Text = SAP2005DataReduced.RoomsInRoofInsulationTypeExtension;
                    RoomsInRoofInsulationThicknessExtension.Text =
                        SAP2005DataReduced.RoomsInRoofInsulationThicknessExtension;
                    RoomsInRoofInsulationTypeExtension2.Text =
                        SAP2005DataReduced.RoomsInRoofInsulationTypeExtension2;
                    RoomsInRoofInsulationThicknessExtension2.Text =
                        SAP2005DataReduced.RoomsInRoofInsulationThicknessExtension2;
                    // Glazing type is text; the multiple-glazing flag and the roof access and
                    // extra insulation flags below are checkboxes.
                    DoubleGlazingTypeMain.Text = SAP2005DataReduced.DoubleGlazingTypeMain;
                    DoubleGlazingMultipleMain.Checked = SAP2005DataReduced.DoubleGlazingMultipleMain;
                    RoofAccessMain.Checked = SAP2005DataReduced.RoofAccessMain;
                    RoofAccessExtension.Checked = SAP2005DataReduced.RoofAccessExtension;
                    RoofAccessExtension2.Checked = SAP2005DataReduced.RoofAccessExtension2;
                    RoofInsulationExtraMain.Checked = SAP2005DataReduced.RoofInsulationExtraMain;
                    RoofInsulationExtraExtension.Checked = SAP2005DataReduced.RoofInsulationExtraExtension;
                    RoofInsulationExtraExtension2.Checked = SAP2005DataReduced.RoofInsulationExtraExtension2;
                    FirstFloorInsulation.Text = SAP2005DataReduced.FirstFloorInsulation;
                    // The three regional flags are copied as stored; this method applies no rule
                    // between them.
                    WelshEPC.Checked = SAP2005DataReduced.WelshEPC;
                    ScotlandCR.Checked = SAP2005DataReduced.ScotlandCR;
                    ScotlandER.Checked = SAP2005DataReduced.ScotlandER;
                    // Filled through the ref parameter of sqlFindField when a matching lookup row
                    // is found.
                    object fieldValue = null;

                    // RPD is stored as a code. The English text is looked up with a condition such
                    // as "Code = 2"; when no row is found the RPD box keeps its earlier text.
                    if (sapSql.sqlFindField("983 RdSAP2005-SAP - RPD", "EnglishText", ref fieldValue, "Code = " + SAP2005DataReduced.RPD))
                    {
                        // Only reached on a successful lookup, when fieldValue has been set.
                        RPD.Text = fieldValue.ToString();
                    }

                    // These RDSAP-specific values replace the texts written earlier from
                    // PrimaryHeatingType2 and WaterHeatingType.
                    PrimaryHeatingType2RDSAP.Text = SAP2005DataReduced.PrimaryHeatingType2RDSAP;
                    WaterHeatingTypeRDSAP.Text = SAP2005DataReduced.WaterHeatingTypeRDSAP;
                    // Insulation evidence fields follow for walls, floors, roofs and rooms in
                    // roof, across the main dwelling, both extensions and the alternative wall.
                    WallInsulationEvidenceMain.Text = SAP2005DataReduced.WallInsulationEvidenceMain;
                    WallInsulationEvidenceExtension.Text = SAP2005DataReduced.WallInsulationEvidenceExtension;
                    WallInsulationEvidenceExtension2.Text = SAP2005DataReduced.WallInsulationEvidenceExtension2;
                    WallInsulationEvidenceAlt.Text = SAP2005DataReduced.WallInsulationEvidenceAlt;

                    BasementFloorInsulationEvidence.Text = SAP2005DataReduced.BasementFloorInsulationEvidence;
                    GroundFloorInsulationEvidence.Text = SAP2005DataReduced.GroundFloorInsulationEvidence;
                    FirstFloorInsulationEvidence.Text = SAP2005DataReduced.FirstFloorInsulationEvidence;
                    GroundFloorInsulationEvidenceExtension.Text =
                        SAP2005DataReduced.GroundFloorInsulationEvidenceExtension;
                    GroundFloorInsulationEvidenceExtension2.Text =
                        SAP2005DataReduced.GroundFloorInsulationEvidenceExtension2;
                    RoofInsulationEvidenceMain.Text = SAP2005DataReduced.RoofInsulationEvidenceMain;
                    RoofInsulationEvidenceExtension.Text = SAP2005DataReduced.RoofInsulationEvidenceExtension;
                    RoofInsulationEvidenceExtension2.Text = SAP2005DataReduced.RoofInsulationEvidenceExtension2;
                    RoomsInRoofInsulationEvidenceMain.Text = SAP2005DataReduced.RoomsInRoofInsulationEvidenceMain;
                    RoomsInRoofInsulationEvidenceExtension.Text =
                        SAP2005DataReduced.RoomsInRoofInsulationEvidenceExtension;
                    RoomsInRoofInsulationEvidenceExtension2.Text =
                        SAP2005DataReduced.RoomsInRoofInsulationEvidenceExtension2;
                    ConservatoryType.Text = SAP2005DataReduced.ConservatoryType;
                    // Switches the context menu to update mode. This happens only after a
                    // data-reduced survey has been loaded.
                    contextMenuStripRdSAP2005_Mode(Utilities.EditMode.Update);

                    #endregion
                }
                // Runs on both the survey and non-survey paths, but not after the
                // address-not-found return or an exception.
                Visible = true;
            }
            catch (Exception ex)
            {
                // The message names the property code, for example "Unable to retrieve RdSAP2005
                // Code '1234'". Because the exception is caught here, the control is not made
                // visible.
                Utilities.HandleException(@"Unable to retrieve " + "RdSAP2005" + " Code '" + PropertyCode + @"'", ex);
            }
            finally
            {
                // Runs on every exit after the connection was created, including the early return
                // for a missing address.
                Cursor.Current = Cursors.Default;
                // The connection passed to the DAOs is disposed here, so it must not be kept for
                // later calls.
                sqlServer.Dispose();
            }
        }
    }
}
