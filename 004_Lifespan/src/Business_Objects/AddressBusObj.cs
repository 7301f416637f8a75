/*
 * Builds a spreadsheet that lists the filtered properties and marks which survey kinds hold data
 * for each one. GenerateAttachedSurveyReport runs on the calling thread. It shows the options
 * dialog and keeps the chosen save format and launch flag. It then builds the query into the Sql
 * field, subscribes a progress form to the three events and starts DoWork on a new thread. DoWork
 * reads Sql, format and LaunchAfterExport, so these must be set before it runs. It fills and saves
 * the workbook, reports progress and always ends by raising CancelledEvent.
 */
using System;
using System.Windows.Forms;
using System.Data;
using System.Collections;
using System.Threading;
using Lifespan.Core;
using Lifespan.Common;

namespace Lifespan.Business_Objects
{
	public class AddressBusObj
	{
        /// <summary>
        /// Query text written by GenerateAttachedSurveyReport and read by DoWork on the worker
        /// thread; it stays null until a report has been requested.
        /// </summary>
        private string Sql;
		/// <summary>
		/// Output format taken from the dialog and passed to the save call in DoWork.
		/// </summary>
		private Aspose.Cells.SaveFormat format;
		private bool LaunchAfterExport;

        #region Events

        /// <summary>
        /// Raised once per run, after the data loads, with the row count as maximum and a step of
        /// 1.
        /// </summary>
        public event ResetProgressEventDelegate ResetProgressEvent;
        public delegate void ResetProgressEventDelegate(int maximum, int step);

        /// <summary>
        /// Raised with PerformAStep true once for loading and once for each data row written.
        /// </summary>
        public event UpdateProgressEventDelegate UpdateProgressEvent;
        public delegate void UpdateProgressEventDelegate(string ProgressText, bool PerformAStep);

        /// <summary>
        /// Raised from DoWork's finally block, so the progress form hears of the end after success
        /// or failure.
        /// </summary>
        public event CancelledEventDelegate CancelledEvent;
        public delegate void CancelledEventDelegate();

        #endregion

		#region Public Methods

        public AddressBusObj()
        {
        }

        #region Generate document
        /// <summary>
        /// Gathers options and the property filter, builds the query, then hands the slow work to a
        /// background thread and returns at once.
        /// </summary>
        public void GenerateAttachedSurveyReport()
		{
			FormReport_Cells o = new FormReport_Cells();
			o.LoadFormData("List");
			// Cancelling leaves the fields untouched and starts no thread.
			if (o.ShowDialog() == DialogResult.Cancel) return;

			this.format = o.SaveFormat;
			this.LaunchAfterExport = o.LaunchAfterExport;
			
            string filterCriteria;

            //set up an arraylist (passing a reference to the filter Tables procedure)
			//since that determines the output of multiple table filters
            System.Collections.ArrayList tables = new System.Collections.ArrayList();
            try
            {
			    // Passed to BuildDatabaseQueryJoins so the joins it adds line up with the main
			    // table.
			    tables.Add("Surveys - Properties");

                // When "apply all" is chosen, the custom filter is bracketed and joined by "and"
                // to the current asset filter. For example, custom "A=1" and asset "B=2" give
                // "(A=1) and B=2". With an empty custom filter, only the asset filter remains.
                if (o.intApply == Utilities.paApply.paApplyAll)
                {
                    filterCriteria = Utilities.PropertyFilter.CustomFilters.BuildDatabaseQuery();
                    if (!string.IsNullOrEmpty(filterCriteria))
                        filterCriteria = "(" + filterCriteria + ") and ";
                    filterCriteria += Utilities.PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery();
                }
                else
                {
			        // Otherwise rows are limited to the property codes chosen for this option.
			        filterCriteria = "[Surveys - Properties].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(o.intApply);
                }

			    // Column order is a contract with DoWork. PropertyCode is index 0, the ten detail
			    // columns are indexes 1 to 10, and every subquery flag column starts at index 11.
			    Sql  = "select \r\n";
			    Sql += "[Surveys - Properties].PropertyCode, \r\n";
                Sql += "[Surveys - Properties].UPRN, \r\n";
			    Sql += "[Surveys - Properties].Address1, \r\n";
			    Sql += "[Surveys - Properties].Address2, \r\n";
			    Sql += "[Surveys - Properties].Town, \r\n";
			    Sql += "[Surveys - Properties].County, \r\n";
			    Sql += "[Surveys - Properties].Postcode,\r\n";
			    Sql += "[Surveys - Properties].SurveyorName,\r\n";
                Sql += "[Surveys - Properties].SurveyType,\r\n";
                Sql += "[Surveys - Properties].CloneType,\r\n";
			    Sql += " \r\n";
                Sql += "[Surveys - Properties].Comments,\r\n";

                // Each subquery returns the property's own code when at least one matching row
                // exists in that survey table, and NULL when none does. This turns it into a
                // presence flag.
                Sql += "(SELECT TOP 1 [Surveys - Property Attributes].PropertyCode FROM [Surveys - Property Attributes] WHERE [Surveys - Property Attributes].PropertyCode = [Surveys - Properties].PropertyCode) AS PA, \r\n";
                Sql += "(SELECT TOP 1 [Surveys - WHQS].PropertyCode FROM [Surveys - WHQS] WHERE [Surveys - WHQS].PropertyCode = [Surveys - Properties].PropertyCode) AS WHQS, \r\n";
                Sql += "(SELECT TOP 1 [Surveys - Decent Homes 2].PropertyCode FROM [Surveys - Decent Homes 2] WHERE [Surveys - Decent Homes 2].PropertyCode = [Surveys - Properties].PropertyCode) AS DH, \r\n";
                Sql += "(SELECT TOP 1 [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].PropertyCode FROM [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] WHERE [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].PropertyCode = [Surveys - Properties].PropertyCode) AS EE2005, \r\n";
                Sql += "(SELECT TOP 1 [P_Data_RDSAP].PropertyCode FROM [P_Data_RDSAP] WHERE [P_Data_RDSAP].PropertyCode = [Surveys - Properties].PropertyCode) AS EE2009, \r\n";
                Sql += "(SELECT TOP 1 [Surveys - Specialist Surveys].PropertyCode FROM [Surveys - Specialist Surveys] WHERE [Surveys - Specialist Surveys].PropertyCode = [Surveys - Properties].PropertyCode) AS SS, \r\n";
                Sql += "(SELECT TOP 1 [Surveys - Maintenance - Header].PropertyCode FROM [Surveys - Maintenance - Header] WHERE [Surveys - Maintenance - Header].PropertyCode = [Surveys - Properties].PropertyCode) AS PM,\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Photographs].PropertyCode FROM [Surveys - Photographs] WHERE [Surveys - Photographs].PropertyCode = [Surveys - Properties].PropertyCode) AS Ph,\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Drawings].PropertyCode FROM [Surveys - Drawings] WHERE [Surveys - Drawings].PropertyCode = [Surveys - Properties].PropertyCode) AS Dr, \r\n";
                Sql += "(SELECT TOP 1 [Surveys - Documents].PropertyCode FROM [Surveys - Documents] WHERE [Surveys - Documents].PropertyCode = [Surveys - Properties].PropertyCode) AS Do,\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Asbestos - Header].PropertyCode FROM [Surveys - Asbestos - Header] WHERE [Surveys - Asbestos - Header].PropertyCode = [Surveys - Properties].PropertyCode) AS Asb, \r\n";
                Sql += "(SELECT TOP 1 [Surveys - HHSRS].PropertyCode FROM [Surveys - HHSRS] WHERE [Surveys - HHSRS].PropertyCode = [Surveys - Properties].PropertyCode) AS HH,\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Appliances].PropertyCode FROM [Surveys - Appliances] WHERE [Surveys - Appliances].PropertyCode = [Surveys - Properties].PropertyCode) AS Appl,\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Ecohomes].PropertyCode FROM [Surveys - Ecohomes] WHERE [Surveys - Ecohomes].PropertyCode = [Surveys - Properties].PropertyCode) AS Ecoh,\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Fire - Assessments].PropertyCode FROM [Surveys - Fire - Assessments] WHERE [Surveys - Fire - Assessments].PropertyCode = [Surveys - Properties].PropertyCode) AS [FA Location],\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Fire - Summary2].PropertyCode FROM [Surveys - Fire - Summary2] WHERE [Surveys - Fire - Summary2].PropertyCode = [Surveys - Properties].PropertyCode) AS [FA Summary],\r\n";
                Sql += "(SELECT TOP 1 [Surveys - Water - Assessments].PropertyCode FROM [Surveys - Water - Assessments] WHERE [Surveys - Water - Assessments].PropertyCode = [Surveys - Properties].PropertyCode) AS WA";
                Sql += "\r\n\r\n";
                // Adds whatever joins the filter needs for the tables listed above, so the where
                // clause can refer to them.
                Sql += "from [Surveys - Properties] " + Utilities.PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(tables, true);
                Sql += "\r\n\r\n";
                Sql += "where " + filterCriteria;
                Sql += "\r\n\r\n";
                Sql += "order by [UPRN]";
                
                // The progress form is subscribed before the thread starts, so no event raised by
                // DoWork is missed.
                PropertyAssetsProgressBar o2 = new PropertyAssetsProgressBar();
                o2.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                this.ResetProgressEvent += new ResetProgressEventDelegate(o2.ResetProgress);
                this.UpdateProgressEvent += new UpdateProgressEventDelegate(o2.UpdateProgress);
                this.CancelledEvent += new CancelledEventDelegate(o2.Cancelled);
			    o2.Show();

                // Running DoWork off the calling thread keeps the dialog-driven UI responsive
                // while the query and workbook are built.
                Thread oT = new Thread(new ThreadStart(this.DoWork));
                oT.Name = "GenerateExcelDocument";
                oT.Start();
            }
            catch (System.Exception exc)
            {
                // Only covers errors up to the thread start; failures inside DoWork are handled
                // there.
                Utilities.HandleException("Unable to produce the requested report at this time.", exc);
            }
		}

		/// <summary>
		/// Worker body: runs the query, writes a bold header row and one row per property, saves
		/// the file, then opens it or reports its path.
		/// </summary>
		public void DoWork()
		{
            AsposeCellsWrapper cells = new Lifespan.Core.AsposeCellsWrapper();
            Aspose.Cells.Workbook w = new Aspose.Cells.Workbook();
            Aspose.Cells.Worksheet ws = w.Worksheets[0];
            ws.Name = "Attached Surveys";
			Aspose.Cells.PageSetup setup = ws.PageSetup;
			// Header shows the sheet name; the footers show date and time on the left and "page of
			// pages" on the right.
			setup.SetHeader(0, "&\"Arial,Bold\"&14 &A");
			setup.SetFooter(0, "&\"Arial\"&D-&T");
			setup.SetFooter(2, "&P of &N");

            SQLServer sql = Utilities.CreateSqlServer();
            DataDictionary oD = new DataDictionary();

            // Headers go on zero-based row 2, and data starts two rows lower at row 4.
            int rowOffset = 2;
			int Col;
            try
            {
                if (this.UpdateProgressEvent != null) this.UpdateProgressEvent("Loading Data...", true);

                DataTable dt = sql.GetDataTable(Sql);
                // The progress maximum is set only now, because the row count is known only after
                // the query runs.
                if (this.ResetProgressEvent != null) this.ResetProgressEvent(dt.Rows.Count, 1);

                Aspose.Cells.Style s = new Aspose.Cells.Style();
                s.Font.IsBold = true;
                s.VerticalAlignment = Aspose.Cells.TextAlignmentType.Center;
                s.Borders[Aspose.Cells.BorderType.TopBorder].LineStyle = Aspose.Cells.CellBorderType.Medium;
                s.Borders[Aspose.Cells.BorderType.BottomBorder].LineStyle = Aspose.Cells.CellBorderType.Medium;

                // PropertyCode is skipped, so header column c matches data column Col - 1. For
                // example, UPRN is table column 1 and sheet column 0.
                int c = 0;
                foreach (DataColumn col in dt.Columns)
                {
                    if (col.ColumnName != "PropertyCode")
                    {
                        ws.Cells[rowOffset, c].PutValue(oD.GetHumanDescription(DataDictionary.LifespanDataSets.PropertyAddress, col.ColumnName));
                        ws.Cells[rowOffset, c].SetStyle(s);
                        c++;
                    }
                }

                rowOffset += 2;

                foreach (DataRow dr in dt.Rows)
                {
                    // Indexes 1 to 10 are the detail fields, copied as they stand into sheet
                    // columns 0 to 9.
                    for (Col = 1; Col < 11; Col++)
                    {
                        ws.Cells[rowOffset, Col - 1].PutValue(dr[Col]);
                    }
                    // A non-blank flag value writes "Y", and a NULL or blank one leaves the cell
                    // empty. For example, a property with a photograph fills Ph (table index 18),
                    // so sheet column 17 shows "Y".
                    for (Col = 11; Col < dt.Columns.Count; Col++)
                    {
                        if (!String.IsNullOrEmpty(ConvertAdapter.ToString(dr[Col]).Trim()))
                        {
                            ws.Cells[rowOffset, Col - 1].PutValue("Y");
                        }
                    }
                    rowOffset++;

                    if (this.UpdateProgressEvent != null) this.UpdateProgressEvent("Compiling Report...", true);
                }

                // The returned path is used both to launch the file and in the message text.
                string path = cells.SaveDocument(w, this.format, string.Empty);
                if (LaunchAfterExport)
                    Utilities.OpenInProgram(path);
                else
                    MessageBox.Show("Your file has been saved to " + path, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            catch (System.Exception exc)
            {
                Utilities.HandleException("Unable to Generate Document at this time.", exc);
            }
            finally
            {
                // Runs whether the report succeeded or failed, releasing the database object and
                // then signalling the progress form.
                sql.Dispose();

                if (this.CancelledEvent != null) this.CancelledEvent();
            }
		}
		#endregion

		#endregion
	}
}
