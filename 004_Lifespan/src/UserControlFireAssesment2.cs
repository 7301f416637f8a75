/*
 * Drives the fire-assessment screen's report exports, the copying of one assessment onto other
 * properties, and the events and attachments lists of the active fire summary. The two report
 * handlers build SQL text from the scope chosen in a report dialog and pass it to an Aspose
 * wrapper. They wire the wrapper's progress events to a progress form and then run generation on a
 * new thread held in the shared field t. The copy handler writes each clone with its hazards and
 * protectors inside one transaction. The event and attachment handlers change rows through DAOs
 * and then reload their list, keyed by activeSummary; the lists load nothing while it is null.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;
using System.Threading;

using Lifespan.Common;
using Lifespan.Properties;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

using Aspose.Words;
using Aspose.Words.Drawing;
using Aspose.Words.Reporting;

namespace Lifespan
{
    public partial class UserControlFireAssesment2 : UserControl
    {
        /// <summary>
        /// Builds the Word fire-assessment report: one main query for the assessment fields plus
        /// four region tables (ignition, fuel and oxygen hazards, and risk protectors), all
        /// narrowed to the same scope, then generates the document on a worker thread.
        /// </summary>
        private void fireAssessmentToolStripMenuItem_Click(object sender, EventArgs e)
        {

            FormReport_Words frm = new FormReport_Words();
            // The second argument tells the dialog whether any assessment row is currently
            // selected in the list.
            frm.LoadFormData("Fire Assessment", listViewFireAssesments.SelectedItems.Count > 0);
            // Cancelling returns before any connection is created or any query is run.
            if (frm.ShowDialog() == DialogResult.Cancel) return;

            // This connection fills the four region tables synchronously on the UI thread, before
            // the worker thread starts.
            SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {
                this.Cursor = Cursors.WaitCursor;

                //Basic Data Query
                string DataQuery = @"SELECT [Surveys - Fire - Assessments].FireAssessmentCode, [Surveys - Properties].PropertyCode, [Surveys - Properties].UPRN, dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address,(SELECT TOP 1 [Filename] FROM [Surveys - Photographs] WHERE [Surveys - Photographs].[PropertyCode]=[Surveys - Properties].[PropertyCode] and [MainPhotograph] = 1) as FileName,[Lookup - Fire - Types].Type, [Surveys - Fire - Assessments].FloorNumber, [Surveys - Fire - Assessments].RoomLocation,[Surveys - Fire - Assessments].AssessmentDate,[Surveys - Fire - Assessments].SurveyorName, [Surveys - Fire - Assessments].ConsultantName FROM [Surveys - Fire - Assessments] inner JOIN [Surveys - Properties] ON [Surveys - Fire - Assessments].PropertyCode = [Surveys - Properties].PropertyCode INNER JOIN [Lookup - Fire - Types] ON [Surveys - Fire - Assessments].AssessmentTypeCode = [Lookup - Fire - Types].AssessmentTypeCode ";

                //Basic Data Query2
                string DataQuery2 = @"SELECT [Lookup - Fire Descriptions].Description, [Surveys - Fire - Hazards].FireAssessmentCode,[Surveys - Fire - Hazards].IsPresent, [Surveys - Fire - Hazards].IsPATTested, [Lookup - Fire Descriptions].OrderAppearsOnForm FROM [Lookup - Fire Descriptions] INNER JOIN [Surveys - Fire - Hazards] ON [Lookup - Fire Descriptions].FireDescriptionCode = [Surveys - Fire - Hazards].FireDescriptionCode ";

                //Sub Regions Query
                string SubRegionsQuery = @"SELECT [Lookup - Fire Descriptions].Description, [Surveys - Fire - Hazards].FireAssessmentCode,[Surveys - Fire - Hazards].IsPresent,[Lookup - Fire Descriptions].OrderAppearsOnForm FROM [Lookup - Fire Descriptions] INNER JOIN [Surveys - Fire - Hazards] ON [Lookup - Fire Descriptions].FireDescriptionCode = [Surveys - Fire - Hazards].FireDescriptionCode ";
                // Fuel starts from the sub-regions text, which has no IsPATTested column.
                string Fuel = SubRegionsQuery;
                // Oxygen copies DataQuery2 before any WHERE clause is appended to it. Strings are
                // immutable, so later appends to DataQuery2 leave Oxygen unchanged, and Oxygen
                // keeps the IsPATTested column.
                string Oxygen = DataQuery2;

                // Each of the three scope branches below assigns a new list, so it is never null
                // when passed to the wrapper.
                List<AsposeWordsWrapper.RegionQuery> RegionQueryList = null;

                // Unlike the hazard queries, every branch filters this one on the description Type
                // 'Risk Protection' rather than on DescriptionGroup.
                string Protectors = @"SELECT [Lookup - Fire Descriptions].DescriptionGroup,[Lookup - Fire Descriptions].Description, [Surveys - Fire - Risk Protectors].FireAssessmentCode,[Surveys - Fire - Risk Protectors].Compliant,[Surveys - Fire - Risk Protectors].Quantity, [Surveys - Fire - Risk Protectors].Priority, [Surveys - Fire - Risk Protectors].Action, [Surveys - Fire - Risk Protectors].Cost, [Lookup - Fire Descriptions].OrderAppearsOnForm, [Surveys - Fire - Risk Protectors].[Completed],
                                      [Surveys - Fire - Risk Protectors].[CompletedDate]
                                    FROM [Lookup - Fire Descriptions] INNER JOIN [Surveys - Fire - Risk Protectors] ON [Lookup - Fire Descriptions].FireDescriptionCode = [Surveys - Fire - Risk Protectors].FireDescriptionCode ";

                // There are three scopes. This branch covers the single highlighted assessment,
                // the next covers assessments on highlighted properties, and the last takes any
                // other apply value and filters on properties directly.
                if (frm.intApply == Utilities.paApply.paApplyHighlightedItemOnly)
                {
                    // The assessment code is appended as a number, so activeAssessment must
                    // already be set when this option is chosen.
                    DataQuery = DataQuery + "WHERE [Surveys - Fire - Assessments].FireAssessmentCode = " + activeAssessment.FireAssessmentCode;
                    DataQuery2 += "WHERE([Surveys - Fire - Hazards].FireAssessmentCode = " + activeAssessment.FireAssessmentCode + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Ignition' order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    Fuel += "WHERE([Surveys - Fire - Hazards].FireAssessmentCode = " + activeAssessment.FireAssessmentCode + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Fuel' order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    Oxygen += "WHERE([Surveys - Fire - Hazards].FireAssessmentCode = " + activeAssessment.FireAssessmentCode + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Oxygen' order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    // Protectors are matched by the assessment's property, not by its assessment
                    // code, so every risk protector on that property is listed.
                    Protectors += "WHERE([Surveys - Fire - Risk Protectors].PropertyCode = " + activeAssessment.PropertyCode + ") and [Lookup - Fire Descriptions].[Type] = 'Risk Protection' order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";

                    RegionQueryList = new List<AsposeWordsWrapper.RegionQuery>();
                    // Each RegionQuery pairs a result table with FireAssessmentCode as its link
                    // column, OrderAppearsOnForm as its order column, and the region name it
                    // feeds: Ignition, Fuel, Oxygen or Protectors.
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(DataQuery2), "FireAssessmentCode", "OrderAppearsOnForm", "Ignition"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Fuel), "FireAssessmentCode", "OrderAppearsOnForm", "Fuel"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Oxygen), "FireAssessmentCode", "OrderAppearsOnForm", "Oxygen"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Protectors), "FireAssessmentCode", "OrderAppearsOnForm", "Protectors"));
                }
                else if (frm.intApply == Utilities.paApply.paApplyHighlightedOnly)
                {
                    // The subquery selects every assessment belonging to the properties returned
                    // by GetPropertyCodeInCriteria. A property with three assessments therefore
                    // contributes all three to the main query.
                    DataQuery = DataQuery + "WHERE [Surveys - Fire - Assessments].FireAssessmentCode in (select [Surveys - Fire - Assessments].FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ")";
                    DataQuery2 = DataQuery2 + "WHERE([Surveys - Fire - Hazards].FireAssessmentCode in (select FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Ignition') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    Fuel += "WHERE([Surveys - Fire - Hazards].FireAssessmentCode in (select FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Fuel') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    Oxygen += "WHERE([Surveys - Fire - Hazards].FireAssessmentCode in (select FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Oxygen') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    // Only properties that also have a row in Summary2 contribute protectors.
                    Protectors += "WHERE([Surveys - Fire - Risk Protectors].PropertyCode in (select PropertyCode from [Surveys - Fire - Summary2] where [Surveys - Fire - Summary2].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[Type] = 'Risk Protection') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";

                    RegionQueryList = new List<AsposeWordsWrapper.RegionQuery>();
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(DataQuery2), "FireAssessmentCode", "OrderAppearsOnForm", "Ignition"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Fuel), "FireAssessmentCode", "OrderAppearsOnForm", "Fuel"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Oxygen), "FireAssessmentCode", "OrderAppearsOnForm", "Oxygen"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Protectors), "FireAssessmentCode", "OrderAppearsOnForm", "Protectors"));
                }
                else
                {
                    // This branch filters the main query on the property code directly, while the
                    // region queries use the same subqueries as the branch above.
                    DataQuery = DataQuery + "WHERE [Surveys - Properties].[PropertyCode] IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply);
                    DataQuery2 = DataQuery2 + "WHERE( [Surveys - Fire - Hazards].FireAssessmentCode in (select FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Ignition') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    Fuel += "WHERE( [Surveys - Fire - Hazards].FireAssessmentCode in (select FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Fuel') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    Oxygen += "WHERE( [Surveys - Fire - Hazards].FireAssessmentCode in (select FireAssessmentCode from [Surveys - Fire - Assessments] where [Surveys - Fire - Assessments].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[DescriptionGroup] = 'Source of Oxygen') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";
                    Protectors += "WHERE( [Surveys - Fire - Risk Protectors].PropertyCode in (select PropertyCode from [Surveys - Fire - Summary2] where [Surveys - Fire - Summary2].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + ") and [Lookup - Fire Descriptions].[Type] = 'Risk Protection') order by [Lookup - Fire Descriptions].OrderAppearsOnForm ";

                    RegionQueryList = new List<AsposeWordsWrapper.RegionQuery>();
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(DataQuery2), "FireAssessmentCode", "OrderAppearsOnForm", "Ignition"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Fuel), "FireAssessmentCode", "OrderAppearsOnForm", "Fuel"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Oxygen), "FireAssessmentCode", "OrderAppearsOnForm", "Oxygen"));
                    RegionQueryList.Add(new AsposeWordsWrapper.RegionQuery(SQLServer.GetDataTable(Protectors), "FireAssessmentCode", "OrderAppearsOnForm", "Protectors"));
                }

               
                // The licence is set before the template Document is built and merged.
                Aspose.Words.License Licence = new Aspose.Words.License();
                Licence.SetLicense(Lifespan.Core.Utilities.AsposeLicense);

                // The template is read from an embedded resource. DataQuery is the main merge
                // source, the region list supplies the repeating sections, and HandleMergeField is
                // passed in to process merge fields.
                AsposeWordsWrapper asposeWordsWrapper = new AsposeWordsWrapper(new Aspose.Words.Document(Utilities.GetManifestResource("Fire Risk Assessment Report.docx")), DataQuery, RegionQueryList, string.Empty, true, new HandleMergeField(), frm.LaunchAfterExport, frm.SaveFormat);
                // The output path the user chose in the dialog replaces the wrapper's default
                // report name.
                asposeWordsWrapper.CustomReportName = frm.FilePath;

                PropertyAssetsProgressBar pb = new PropertyAssetsProgressBar();
                pb.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                // The progress form subscribes to reset, update and cancel before the thread
                // starts, so it receives events from the first one raised.
                asposeWordsWrapper.ResetProgressEvent += new AsposeWordsWrapper.ResetProgressEventDelegate(pb.ResetProgress);
                asposeWordsWrapper.UpdateProgressEvent += new AsposeWordsWrapper.UpdateProgressEventDelegate(pb.UpdateProgress);
                asposeWordsWrapper.CancelledEvent += new AsposeWordsWrapper.CancelledEventDelegate(pb.Cancelled);
                pb.Show();

                
                // Generation runs off the UI thread. t is a field shared with the Action Plan
                // handler, so starting another report replaces the reference to any earlier
                // thread.
                t = new Thread(new ThreadStart(asposeWordsWrapper.GenerateWordDocument));
                t.Name = "GenerateWordDocument";
                t.Start();

                
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                // The cursor goes back to normal as soon as the thread has started, not when the
                // document is finished; the progress form shows progress from then on.
                this.Cursor = Cursors.Default;
            }
        }



        /// <summary>
        /// Exports an Excel action plan of outstanding risk protectors for the properties in the
        /// chosen scope, using the same progress form and worker-thread pattern as the Word report.
        /// </summary>
        private void actionPlanToolStripMenuItem_Click(object sender, EventArgs e)
        {

            FormReport_Cells frm = new FormReport_Cells();
            frm.LoadFormData("Action Plan");
            if (frm.ShowDialog() == DialogResult.Cancel) return;

            try
            {
                this.Cursor = Cursors.WaitCursor;

                // Rows are risk protectors that are either non-compliant or not tied to an
                // assessment (code 0 or null). Floor, room and assessment date come from
                // correlated subqueries, so a protector with no assessment still appears with
                // those columns null. Completed is shown as 'Yes' or 'No', properties must have a
                // Summary2 row, and the highest priority values sort last.
                string query = @"
select
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1],
[Surveys - Properties].[Address2],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
(
	select 
	[Surveys - Fire - Assessments].[FloorNumber]
	from [Surveys - Fire - Assessments]
	where [Surveys - Fire - Assessments].[FireAssessmentCode] = [Surveys - Fire - Risk Protectors].[FireAssessmentCode]
) as [FloorNumber],
(
	select 
	[Surveys - Fire - Assessments].[RoomLocation]
	from [Surveys - Fire - Assessments]
	where [Surveys - Fire - Assessments].[FireAssessmentCode] = [Surveys - Fire - Risk Protectors].[FireAssessmentCode]
) as [RoomLocation],
(
	select 
	[Surveys - Fire - Assessments].[AssessmentDate]
	from [Surveys - Fire - Assessments]
	where [Surveys - Fire - Assessments].[FireAssessmentCode] = [Surveys - Fire - Risk Protectors].[FireAssessmentCode]
) as [AssessmentDate],
[Lookup - Fire Descriptions].[Description],
[Surveys - Fire - Risk Protectors].[Quantity],
[Surveys - Fire - Risk Protectors].[Priority],
[Surveys - Fire - Risk Protectors].[Action],
[Surveys - Fire - Risk Protectors].[Cost],
CASE WHEN [Surveys - Fire - Risk Protectors].[Completed] = 1 THEN 'Yes' ELSE 'No' END as Completed,
[Surveys - Fire - Risk Protectors].[CompletedDate]

from
[Surveys - Fire - Summary2] 
inner join [Surveys - Properties] on ([Surveys - Properties].[PropertyCode] = [Surveys - Fire - Summary2].[PropertyCode]) 
inner join [Surveys - Fire - Risk Protectors] on ([Surveys - Fire - Risk Protectors].[PropertyCode] = [Surveys - Fire - Summary2].[PropertyCode]) 
inner join [Lookup - Fire Descriptions] on ([Lookup - Fire Descriptions].[FireDescriptionCode] = [Surveys - Fire - Risk Protectors].[FireDescriptionCode]) 

where 
([Surveys - Fire - Risk Protectors].[Compliant] = 'No' 
or  ([Surveys - Fire - Risk Protectors].[FireAssessmentCode] = 0 or [Surveys - Fire - Risk Protectors].[FireAssessmentCode] is null)) 
and [Surveys - Fire - Summary2].PropertyCode in " + Utilities.GetPropertyCodeInCriteria(frm.intApply) + @"

order by
[Surveys - Fire - Risk Protectors].[Priority]
";


                // The query is passed with the report name and the dialog's launch and save-format
                // choices; no region tables are needed for the sheet.
                AsposeCellsWrapper CellsWrapper = new AsposeCellsWrapper(query, "Action Plan", true, frm.LaunchAfterExport, frm.SaveFormat);
                CellsWrapper.CustomReportName = frm.FilePath;

                PropertyAssetsProgressBar pb = new PropertyAssetsProgressBar();
                pb.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                CellsWrapper.ResetProgressEvent += new AsposeCellsWrapper.ResetProgressEventDelegate(pb.ResetProgress);
                CellsWrapper.UpdateProgressEvent += new AsposeCellsWrapper.UpdateProgressEventDelegate(pb.UpdateProgress);
                CellsWrapper.CancelledEvent += new AsposeCellsWrapper.CancelledEventDelegate(pb.Cancelled);
                pb.Show();


                // The field t is shared with the Word report handler.
                t = new Thread(new ThreadStart(CellsWrapper.GenerateExcelDocument));
                t.Name = "GenerateExcelDocument";
                t.Start();
                
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }

        }

       
        /// <summary>
        /// Copies the selected assessment, with its hazards and protectors, onto each checked
        /// property, or onto every property when the dialog's apply-all option is chosen.
        /// </summary>
        private void MenuItemCopy_Click(object sender, EventArgs e)
        {

            // Nothing happens unless the list has a selected row; activeAssessment is used as the
            // copy source.
            if ((listViewFireAssesments.Items.Count == 0) || (listViewFireAssesments.SelectedIndices.Count == 0))
                return;

            FormGenericCopySelection frm = new FormGenericCopySelection();

            if (frm.ShowDialog() == DialogResult.Cancel) return;

            SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {
                Cursor.Current = Cursors.WaitCursor;

                FireDAO FireDao = new FireDAO();
                AddressDao AddressDao = new AddressDao();
                // The whole copy runs in one transaction, so an error on any property undoes the
                // copies already written for the others.
                SQLServer.BeginTransaction();

                // The candidate properties come from the shared property filter, and each item's
                // Tag holds its property code.
                foreach (ListViewItem Item in Utilities.PropertyFilter.AddressItemArray)
                {
                    // With apply-all, unchecked items are copied too.
                    if (Item.Checked || (frm.intApply == Utilities.paApply.paApplyAll))
                    {
                        // don't duplicate onto the same property
                        if (Convert.ToInt32(Item.Tag) == activeAssessment.PropertyCode) continue;

                        // create the new asset object
                        FireAssessment ActiveFireCopy = (FireAssessment)activeAssessment.Clone();
                        // The clone is moved to the target property before its summary check and
                        // insert.
                        ActiveFireCopy.PropertyCode = Convert.ToInt32(Item.Tag);

                                  
                        // create the summary if one does not exist already


                        if (FireDao.HasFireSummary(ActiveFireCopy.PropertyCode, SQLServer) == false)
                        {
                            // Only the property code is set on the new summary.
                            FireSummary FireSummaryCopy = new FireSummary();
                            FireSummaryCopy.PropertyCode = ActiveFireCopy.PropertyCode;

                            // Creating a missing summary first ensures the property has a summary
                            // row before its assessment is added.
                            FireDao.CreateFireSummary(FireSummaryCopy, SQLServer);
                        }

                        // create the assessment and then recover it's code for use later on
                        FireDao.CreateFireAssessment(ActiveFireCopy, SQLServer);


                        // create each of the hazards
                        foreach (FireHazard fireHazard in ActiveFireCopy.IgnitionSources)
                        {
                            // The hazard loops read FireDao.assessmentCode, so they must run after
                            // CreateFireAssessment and before the next property's insert changes
                            // it.
                            fireHazard.FireAssessmentCode = FireDao.assessmentCode;
                            FireDao.CreateFireHazard(fireHazard, SQLServer);
                        }

                        // Fuel sources are written the same way as ignition sources.
                        foreach (FireHazard fireHazard in ActiveFireCopy.FuelSources)
                        {
                            fireHazard.FireAssessmentCode = FireDao.assessmentCode;
                            FireDao.CreateFireHazard(fireHazard, SQLServer);
                        }

                        // Oxygen sources are written the same way as ignition sources.
                        foreach (FireHazard fireHazard in ActiveFireCopy.OxygenSources)
                        {
                            fireHazard.FireAssessmentCode = FireDao.assessmentCode;
                            FireDao.CreateFireHazard(fireHazard, SQLServer);
                        }

                        // create each of the protectors
                        foreach (FireProtector fireProtector in ActiveFireCopy.Protectors)
                        {
                            // Protectors carry both the new assessment code and the target
                            // property code, because the report queries match protectors by
                            // property.
                            fireProtector.FireAssessmentCode = FireDao.assessmentCode;
                            // Without this line, the protector would keep the source assessment's
                            // property code.
                            fireProtector.PropertyCode = ActiveFireCopy.PropertyCode;
                            FireDao.CreateFireProtector(fireProtector, SQLServer);
                        }
                    }
                }

                // The commit is reached only after every selected property has been copied.
                SQLServer.CommitTransaction();
            }
            catch (Exception ex)
            {
                // Any failure on any property rolls back all properties, then reports the error.
                SQLServer.RollbackTransaction();
                Utilities.HandleException("Unable to Copy.", ex);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Utilities.ShowHelp("UserControlFireAssesment");
        }

        /// <summary>
        /// Rebuilds the events list from the database for the active summary, one row per event.
        /// Columns are event date, surveyor, consultant, review date and comments.
        /// </summary>
        private void LoadEventList()
        {
            if (activeSummary == null) return;
            SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {
                // The list is cleared first, so a failed load leaves it empty rather than stale.
                listViewEvents.Items.Clear();

                FireDAO.FireSummaryEventDao Dao = new FireDAO.FireSummaryEventDao();
                List<FireSummaryEvent> Events = Dao.SelectMultipleFireSummaryEvent(activeSummary.FireSummaryCode, SQLServer);


                foreach (FireSummaryEvent Event in Events)
                {
                    string EventDate = string.Empty;
                    // A missing date shows as an empty cell. Otherwise it is written
                    // day/month/four-digit-year; day 5 of month 3 becomes "05/03/" followed by the
                    // year.
                    if (Event.EventDate.HasValue) EventDate = Event.EventDate.Value.ToString("dd/MM/yyyy");

                    string ReviewDate = string.Empty;
                    if (Event.ReviewDate.HasValue) ReviewDate = Event.ReviewDate.Value.ToString("dd/MM/yyyy");


                    ListViewItem Item = new ListViewItem(EventDate);

                    Item.SubItems.Add(Event.SurveyorName);
                    Item.SubItems.Add(Event.ConsultantName);
                    Item.SubItems.Add(ReviewDate);
                    Item.SubItems.Add(Event.Comments);


                    // The code is stored as a string; the edit and delete handlers turn it back
                    // into a number with ConvertAdapter.ToInt32.
                    Item.Tag = Event.FireEventCode.ToString();

                    listViewEvents.Items.Add(Item);
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Currently unable to load the Events List.", ex);
            }
            finally
            {
                SQLServer.Dispose();
            }
        }

        /// <summary>
        /// Rebuilds the attachments grid for the active summary. Each row shows a thumbnail and a
        /// description, and its Tag holds the FireDocument itself.
        /// </summary>
        private void LoadAttachmentList()
        {
            if (activeSummary == null) return;
            SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {
                // Rows are cleared before loading, so a failure part-way leaves only the rows
                // added so far.
                dataGridViewAttachments.Rows.Clear();

                FireDAO Dao = new FireDAO();
                List<FireDocument> Documents = Dao.GetAttachedDocuments(activeSummary.FireSummaryCode, SQLServer);


                foreach (FireDocument Document in Documents)
                {
                    DataGridViewRow ViewRow = new DataGridViewRow();

                    DataGridViewImageCell ImageCell = new DataGridViewImageCell();

                    // Image files are loaded from the document folder and resized with the
                    // arguments 250 and 100; any other file type shows the find icon instead.
                    if (Utilities.IsImageFile(Document.Filename))
                        ImageCell.Value = Utilities.Image_resize(new FileInfo(Path.Combine(SystemSettings.DocumentPath, Document.Filename)), 250, 100);
                    else
                        ImageCell.Value = Resources.find;

                    ImageCell.Description = Document.Description;
                    // The tooltip shows the stored file name.
                    ImageCell.ToolTipText = Document.Filename;
                    ViewRow.Cells.Add(ImageCell);

                    DataGridViewTextBoxCell TextBoxCell = new DataGridViewTextBoxCell();
                    TextBoxCell.Value = Document.Description;
                    ViewRow.Cells.Add(TextBoxCell);

                    // The edit, delete and view handlers read the document code and file name back
                    // from this Tag.
                    ViewRow.Tag = Document;
                    dataGridViewAttachments.Rows.Add(ViewRow);
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to load the selected cyclicalFrequency asset", ex);
            }
            finally
            {
                SQLServer.Dispose();
            }
        }
        /// <summary>
        /// New needs a summary, and edit and delete also need a selected row. All three also follow
        /// the edit-summary menu item, so if that item is disabled every attachment action is
        /// disabled too.
        /// </summary>
        private void contextMenuStripAttachments_Opened(object sender, EventArgs e)
        {
            toolStripMenuItemNewAttachment.Enabled = ((activeSummary != null) && (toolStripMenuItemEditFireSummary.Enabled));
            bool Enabled = dataGridViewAttachments.SelectedRows.Count > 0;
            toolStripMenuItemEditAttachment.Enabled = (Enabled && toolStripMenuItemEditFireSummary.Enabled);
            toolStripMenuItemDeleteAttachment.Enabled = (Enabled && toolStripMenuItemEditFireSummary.Enabled);
        }

        /// <summary>
        /// Opens the attachment form in create mode with document code 0. updateAttachmentControl
        /// is subscribed so the grid can refresh when the form reports a change.
        /// </summary>
        private void newAttachmentToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (activeSummary == null) return;

            FormFireSummaryAttachment_Modify Child = new FormFireSummaryAttachment_Modify();
            Child.LoadFormData(activeSummary.PropertyCode, activeSummary.FireSummaryCode, 0, Utilities.EditMode.Create);
            Child.UpdateParentControl += new FormFireSummaryAttachment_Modify.UpdateHandler(updateAttachmentControl);
            Child.ShowDialog();
        }

        /// <summary>
        /// Edits the first selected row's document. Unlike New, it reads activeSummary without a
        /// null check.
        /// </summary>
        private void editAttachmentToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (dataGridViewAttachments.SelectedRows.Count == 0) return;
            int Code = ((FireDocument)dataGridViewAttachments.SelectedRows[0].Tag).DocumentCode;

            FormFireSummaryAttachment_Modify Child = new FormFireSummaryAttachment_Modify();
            Child.LoadFormData(activeSummary.PropertyCode, activeSummary.FireSummaryCode, Code, Utilities.EditMode.Update);
            Child.UpdateParentControl += new FormFireSummaryAttachment_Modify.UpdateHandler(updateAttachmentControl);
            Child.ShowDialog();
        }

        /// <summary>
        /// Deletes the selected attachment after a Yes/No confirmation.
        /// </summary>
        private void deleteAttachmentToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (dataGridViewAttachments.SelectedRows.Count == 0) return;

            DialogResult Result = MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (Result == DialogResult.No) return;

            int Code = ((FireDocument)dataGridViewAttachments.SelectedRows[0].Tag).DocumentCode;

            SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {
                DocumentDao Dao = new DocumentDao();
                Dao.DeleteDocument(Code, SQLServer);

                // The grid is reloaded only if the delete call did not throw.
                LoadAttachmentList();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to delete the selected attachment", ex);
            }
            finally
            {
                SQLServer.Dispose();
            }
        }

        /// <summary>
        /// Images open in the photograph viewer; any other file is handed to
        /// Utilities.OpenInProgram. Both are resolved against the document folder.
        /// </summary>
        private void viewAttachmentToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (dataGridViewAttachments.SelectedRows.Count == 0) return;
            string filename = ((FireDocument)dataGridViewAttachments.SelectedRows[0].Tag).Filename;
            if (Utilities.IsImageFile(filename))
            {
                FormViewPhotograph frm = new FormViewPhotograph();
                frm.LoadFormData(Path.Combine(SystemSettings.DocumentPath, filename));
                frm.ShowDialog();
            }
            else
                Utilities.OpenInProgram(Path.Combine(SystemSettings.DocumentPath, filename));
        }

        /// <summary>
        /// Uses the same rules as the attachments menu. Edit, delete and filter need a selected
        /// event and an enabled edit-summary item.
        /// </summary>
        private void contextMenuStripEvents_Opened(object sender, EventArgs e)
        {
            toolStripMenuItemNewEvent.Enabled = ((activeSummary != null) && (toolStripMenuItemEditFireSummary.Enabled));
            bool Enabled = listViewEvents.SelectedItems.Count > 0;
            toolStripMenuItemDeleteEvent.Enabled = (Enabled && toolStripMenuItemEditFireSummary.Enabled);
            toolStripMenuItemEditEvent.Enabled = (Enabled && toolStripMenuItemEditFireSummary.Enabled);
            toolStripMenuItemFilterByEvent.Enabled = (Enabled && toolStripMenuItemEditFireSummary.Enabled);
        }

        /// <summary>
        /// Opens the event form in create mode with event code 0. LoadEventList is subscribed so
        /// the list refreshes when the form reports an update.
        /// </summary>
        private void toolStripMenuItemNewEvent_Click(object sender, EventArgs e)
        {
            if (activeSummary == null) return;
            FormFireSummaryEvent_Modify frm = new FormFireSummaryEvent_Modify();
            frm.LoadFormData(activeSummary.PropertyCode, activeSummary.FireSummaryCode, 0, EditMode.Create);
            // The form is placed at this control's location, converted to screen coordinates.
            frm.Location = this.PointToScreen(this.Location);
            frm.UpdateParentControl += new FormFireSummaryEvent_Modify.UpdateHandler(LoadEventList);

            // after the event has been updated, if the review date was set then also prompt the user to update the Summary date
            if ((frm.ShowDialog() == DialogResult.OK) && (MessageBox.Show("We recommend that the Fire Summary be updated after any review, do this now?",
                "Review Summary", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes))
            {
                FormFireAssessment_UpdateSummary2 Frmp = new FormFireAssessment_UpdateSummary2();
                // This uses the propertyCode field rather than activeSummary.PropertyCode.
                // populateSummary is subscribed to refresh the summary afterwards.
                Frmp.LoadFormData(propertyCode);
                Frmp.UpdateParentControl += new FormFireAssessment_UpdateSummary2.UpdateHandler(populateSummary);
                Frmp.ShowDialog();
            }
        }

        /// <summary>
        /// Opens the first selected event in update mode, reading its code from the item's Tag,
        /// then offers the same summary update prompt as a new event.
        /// </summary>
        private void toolStripMenuItemEditEvent_Click(object sender, EventArgs e)
        {
            if (listViewEvents.SelectedItems.Count == 0) return;
            FormFireSummaryEvent_Modify frm = new FormFireSummaryEvent_Modify();
            frm.LoadFormData(activeSummary.PropertyCode, activeSummary.FireSummaryCode,
                ConvertAdapter.ToInt32(listViewEvents.SelectedItems[0].Tag), EditMode.Update);
            frm.Location = this.PointToScreen(this.Location);
            frm.UpdateParentControl += new FormFireSummaryEvent_Modify.UpdateHandler(LoadEventList);

            // after the event has been updated, if the review date was set then also prompt the user to update the Summary date
            if ((frm.ShowDialog() == DialogResult.OK) && (MessageBox.Show("We recommend that the Fire Summary be updated after any review, do this now?",
                "Review Summary", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes))
            {
                FormFireAssessment_UpdateSummary2 Frmp = new FormFireAssessment_UpdateSummary2();
                Frmp.LoadFormData(propertyCode);
                Frmp.UpdateParentControl += new FormFireAssessment_UpdateSummary2.UpdateHandler(populateSummary);
                Frmp.ShowDialog();
            }
        }

        /// <summary>
        /// Deletes the selected event after a Yes/No confirmation.
        /// </summary>
        private void toolStripMenuItemDeleteEvent_Click(object sender, EventArgs e)
        {
            if (listViewEvents.SelectedItems.Count == 0) return;

            DialogResult Result = MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
            if (Result == DialogResult.No) return;

            SQLServer SQLServer = Utilities.CreateSqlServer();
            try
            {
                FireDAO.FireSummaryEventDao Dao = new FireDAO.FireSummaryEventDao();
                // The event code is parsed from the Tag string written by LoadEventList.
                Dao.DeleteFireSummaryEvent(ConvertAdapter.ToInt32(listViewEvents.SelectedItems[0].Tag), SQLServer);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to delete the Event.", ex);
            }
            finally
            {
                SQLServer.Dispose();
            }

            // The reload runs outside the try, after the connection is disposed. It runs whether
            // or not the delete succeeded, so the list shows what the database holds.
            LoadEventList();
        }
    }
}
